' Records batch edits made from the list view in the change log and forwards progress
' notifications from _App as events of this class. StoreLogForDaten asks StoreOfField for the log
' table, the value column, the label column and the lookup list of an edit field. It turns a
' numeric value into its German label through MemoryData, then clears, fills and stores the
' pending log of that table in that order. The two _App handlers re-raise their events, so
' listeners need only this object.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Windows.Forms

Partial Public Class clsBeobachtungenEdit

#Region "Declarations"
    ''' <summary>
    ''' None is 0, so a variable of this type left at its default means no special function.
    ''' </summary>
    Public Enum eSpecialFunctions
        CalculateHoehe = 1
        CalculateOrtsbezeichnung = 2
        None = 0
    End Enum

#End Region

#Region "Functions"

    ''' <summary>
    ''' Writes one batch of change-log entries for a field set on many records at once. The target
    ''' table (tblDaten or tblDatenZusatz) and the column names are those StoreOfField gives.
    ''' </summary>
    Private Sub StoreLogForDaten(oGUIDs As List(Of String), oField As clsEnums.eEditDataField, Value As String)

        ' StoreOfField sets this ByRef argument on every path it reaches, so this default only
        ' matters for the flag fields that leave it early.
        Dim oLogTable As clsDatenLog.eLogTable = clsDatenLog.eLogTable.tblDaten
        ' FieldString stays empty only for the flag fields, since every other branch of
        ' StoreOfField, including Case Else, assigns it.
        Dim FieldString As String = ""
        Dim FieldTextString As String = ""
        ' Stays empty unless the field has a lookup list and the value is numeric, so the label
        ' entry then logs an empty text.
        Dim ValueText As String = ""


        ' The combo placeholder is compared trimmed and case-insensitively, so " - Keine Auswahl -
        ' " is logged as an empty value.
        If Value.Trim.ToLower = "- keine Auswahl -".ToLower Then Value = ""

        ' Run before the empty-column check, because that check reads the FieldString this call
        ' fills in.
        Dim Memory As clsMemoryData.eMemoryDataType = StoreOfField(oField, oLogTable, FieldString, FieldTextString)
        ' Example: Reproduktion with Value "3" returns the Reproduktion list, so ValueText becomes
        ' entry 3 of that list in German. A GUID value for Beobachter fails IsNumber and leaves
        ' ValueText empty.
        If Memory <> 0 AndAlso clsGlobalFunctions.IsNumber(Value) Then ValueText = Application.NetObjects.MemoryData.GetValue(Memory, Value, clsEnums.eSprache.German)

        If FieldString.Trim = "" Then Exit Sub

        ' ClearLogs, every AddLog and Store all use the same oLogTable, so a batch never mixes
        ' tblDaten and tblDatenZusatz entries.
        Application.NetObjects.DatenLog.ClearLogs(oLogTable)

        ' Example: three GUIDs edited for Reproduktion add six entries (ID and label per record),
        ' while Hoehe adds three. An empty list still clears the table's log and calls Store with
        ' nothing added.
        For Each GUID As String In oGUIDs
            Application.NetObjects.DatenLog.AddLog(GUID, oLogTable, FieldString, "", Value, "Stapelverarbeitung über Listenansicht", "")
            ' Fields such as Art or Geschlecht have a column but no label column, so they get one
            ' entry per record.
            If FieldTextString.Trim <> "" Then
                Application.NetObjects.DatenLog.AddLog(GUID, oLogTable, FieldTextString, "", ValueText, "Stapelverarbeitung über Listenansicht", "")
            End If
        Next

        ' Stored once after the loop rather than per record, so all entries of the batch go out
        ' together.
        Application.NetObjects.DatenLog.Store(oLogTable)

    End Sub

    ''' <summary>
    ''' Where a field set on many records is stored, as its change log names it: the table (tblDaten or
    ''' tblDatenZusatz) in oLogTable, the column in FieldString ("" for a field that is not logged) and the
    ''' label column in FieldTextString. Returns the clsMemoryData list of the label (0 for none).
    ''' </summary>
    Public Shared Function StoreOfField(oField As clsEnums.eEditDataField, ByRef oLogTable As clsDatenLog.eLogTable, ByRef FieldString As String, ByRef FieldTextString As String) As clsMemoryData.eMemoryDataType
        ' Fields whose case sets only FieldString (the Anzahl and measurement fields, for example)
        ' keep this tblDaten default. The return value stays 0 wherever no branch assigns
        ' StoreOfField.
        oLogTable = clsDatenLog.eLogTable.tblDaten
        ' FieldString and FieldTextString are not reset here. A branch that does not assign one
        ' leaves the caller's value in place, which is empty when StoreLogForDaten calls.
        Select Case oField
            Case clsEnums.eEditDataField.Art
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Art"
            Case clsEnums.eEditDataField.Reproduktion
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Reproduktion"
                FieldTextString = "Reproduktion"
                StoreOfField = clsMemoryData.eMemoryDataType.Reproduktion
            Case clsEnums.eEditDataField.VerhaltenZustand
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Verhalten"
                FieldTextString = "Verhalten"
                StoreOfField = clsMemoryData.eMemoryDataType.Verhalten
            Case clsEnums.eEditDataField.Nachweistyp
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Nachweistyp"
                FieldTextString = "Nachweistyp"
                StoreOfField = clsMemoryData.eMemoryDataType.Nachweistyp
            Case clsEnums.eEditDataField.Qualitaet
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Qualitaet"
                FieldTextString = "Qualitaet"
                StoreOfField = clsMemoryData.eMemoryDataType.Qualitaet
            Case clsEnums.eEditDataField.Einheit
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Einheit"
                FieldTextString = "Einheit"
                StoreOfField = clsMemoryData.eMemoryDataType.Einheit
            Case clsEnums.eEditDataField.Alter
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Alter"
                FieldTextString = "Alter"
                StoreOfField = clsMemoryData.eMemoryDataType.Alter
            ' The numbered status fields 1, 3 and 4 live in tblDatenZusatz. Column number 2
            ' belongs to Brutstatus further down.
            Case clsEnums.eEditDataField.B_Status_1
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_BStatus_1"
                FieldTextString = "BStatus_1"
                StoreOfField = clsMemoryData.eMemoryDataType.BStatus1
            Case clsEnums.eEditDataField.B_Status_3
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_BStatus_3"
                FieldTextString = "BStatus_3"
                StoreOfField = clsMemoryData.eMemoryDataType.BStatus3
            Case clsEnums.eEditDataField.B_Status_4
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_BStatus_4"
                FieldTextString = "BStatus_4"
                StoreOfField = clsMemoryData.eMemoryDataType.BStatus4
            Case clsEnums.eEditDataField.VerifikationRingnummer
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_VerifikationRing"
                FieldTextString = "VerifikationRing"
                StoreOfField = clsMemoryData.eMemoryDataType.VerifikationRingnummer
            ' Brutstatus writes ID_BStatus_2 and BStatus_2, which is the slot that B_Status_1, _3
            ' and _4 skip.
            Case clsEnums.eEditDataField.Brutstatus
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_BStatus_2"
                FieldTextString = "BStatus_2"
                StoreOfField = clsMemoryData.eMemoryDataType.Brutstatus
            Case clsEnums.eEditDataField.Fundstatus
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_Fundstatus"
                FieldTextString = "Fundstatus"
                StoreOfField = clsMemoryData.eMemoryDataType.Fundstatus
            Case clsEnums.eEditDataField.Fundursache
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_Fundursache"
                FieldTextString = "Fundursache"
                StoreOfField = clsMemoryData.eMemoryDataType.Fundursache
            Case clsEnums.eEditDataField.Fundzustand
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_Fundzustand"
                FieldTextString = "Fundzustand"
                StoreOfField = clsMemoryData.eMemoryDataType.Fundzustand
            ' Geschlecht sets neither a label column nor a list, so only its ID is logged.
            Case clsEnums.eEditDataField.Geschlecht
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_Geschlecht"
            Case clsEnums.eEditDataField.Ortsbezeichnung
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "Ortsbezeichnung"
            Case clsEnums.eEditDataField.Hoehe
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "Hoehe"
            Case clsEnums.eEditDataField.Fundpunkt
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "Fundpunkt"
            Case clsEnums.eEditDataField.Datum
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "Datum"
            ' Beobachter and Bestimmer store GUIDs yet return the Beobachter list.
            ' StoreLogForDaten looks up a label only when the value passes IsNumber.
            Case clsEnums.eEditDataField.Beobachter
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "GUID_Beobachter"
                FieldTextString = "Beobachter"
                StoreOfField = clsMemoryData.eMemoryDataType.Beobachter
            ' Bestimmer reuses the Beobachter list, because both columns refer to the same set of
            ' persons.
            Case clsEnums.eEditDataField.Bestimmer
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "GUID_Bestimmer"
                FieldTextString = "Bestimmer"
                StoreOfField = clsMemoryData.eMemoryDataType.Beobachter
            Case clsEnums.eEditDataField.Verwendung
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Verwendung"
                FieldTextString = "Verwendung"
                StoreOfField = clsMemoryData.eMemoryDataType.Verwendung
            Case clsEnums.eEditDataField.Herausgabegenauigkeit
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Herausgabegenauigkeit"
                FieldTextString = "Herausgabegenauigkeit"
                StoreOfField = clsMemoryData.eMemoryDataType.Herausgabe
            Case clsEnums.eEditDataField.Nachweissicherheit
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Nachweissicherheit"
                FieldTextString = "Nachweissicherheit"
                StoreOfField = clsMemoryData.eMemoryDataType.Nachweissicherheit
            ' The ID column name (of tblDatenZusatz, as clsBeobachtungZusatz stores it) is shorter than the
            ' label column name. The label comes from the same lookup list as Nachweissicherheit.
            Case clsEnums.eEditDataField.Nachweissicherheit_Erstbewertung
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_Nachweissicherheit_Erst"

                FieldTextString = "Nachweissicherheit_Erstbewertung"
                StoreOfField = clsMemoryData.eMemoryDataType.Nachweissicherheit
            ' Validity and print-status flags name no column, so they write no log entries at all:
            ' StoreLogForDaten returns before ClearLogs and the pending log for either table is left untouched.
            Case clsEnums.eEditDataField.DataValid, clsEnums.eEditDataField.KorrekturDataValid, clsEnums.eEditDataField.DruckstatusValid, clsEnums.eEditDataField.DataValidAll
                Exit Function
            ' Biotop (BatBase) is the BatBase entry page's Biotop, clsBeobachtungZusatz.ID_Biotop.
            Case clsEnums.eEditDataField.Biotop, clsEnums.eEditDataField.BioTopBatBase
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_Biotop"
            ' These columns carry the enum member's own name, so Fett is logged as column "Fett"
            ' in tblDatenZusatz.
            Case clsEnums.eEditDataField.WeitereBeobachter, clsEnums.eEditDataField.Fett, clsEnums.eEditDataField.Muskel, clsEnums.eEditDataField.Durchgang
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = oField.ToString
            ' The fields whose column on the entry page (clsBeobachtung, clsBeobachtungZusatz) is named
            ' otherwise; the references by their ID or GUID column.
            Case clsEnums.eEditDataField.Fluegellaenge : oLogTable = clsDatenLog.eLogTable.tblDatenZusatz : FieldString = "LenFluegel"
            Case clsEnums.eEditDataField.Teilfederlaenge : oLogTable = clsDatenLog.eLogTable.tblDatenZusatz : FieldString = "LenTeilfeder"
            Case clsEnums.eEditDataField.Bearbeitungsstatus : oLogTable = clsDatenLog.eLogTable.tblDatenZusatz : FieldString = "ID_Bearbeitungsstatus"
            ' From here on each field sets only its column name, so both the label column and the
            ' returned list stay empty.
            Case clsEnums.eEditDataField.Anzahl_Maennlich : FieldString = "AnzahlMaennl"
            Case clsEnums.eEditDataField.Anzahl_Weiblich : FieldString = "AnzahlWeibl"
            Case clsEnums.eEditDataField.Anzahl_Bluehend : FieldString = "AnzahlBluehend"
            Case clsEnums.eEditDataField.Anzahl_NichtBluehend : FieldString = "AnzahlNichtBluehend"
            Case clsEnums.eEditDataField.Anzahl_Adult : FieldString = "AnzahlAdult"
            Case clsEnums.eEditDataField.Anzahl_Juvenil : FieldString = "AnzahlJuvenil"
            Case clsEnums.eEditDataField.Anzahl_Geschaetzt_Adult : FieldString = "AnzahlGeschAdult"
            Case clsEnums.eEditDataField.Anzahl_Geschaetzt_Juvenil : FieldString = "AnzahlGeschJuvenil"
            Case clsEnums.eEditDataField.Anzahl_Geschaetzt_Gesamt : FieldString = "AnzahlGeschGesamt"
            Case clsEnums.eEditDataField.Anzahl_Totfund_Adult : FieldString = "AnzahlTFAdult"
            Case clsEnums.eEditDataField.Anzahl_Totfund_Juvenil : FieldString = "AnzahlTFJuvenil"
            Case clsEnums.eEditDataField.Anzahl_Wiederfund_Maennlich : FieldString = "AnzahlWFMaennl"
            Case clsEnums.eEditDataField.Anzahl_Wiederfund_Weiblich : FieldString = "AnzahlWFWeibl"
            Case clsEnums.eEditDataField.AnzahlDetails : FieldString = "Details"
            ' The weight and the bat arm lengths go to tblDaten, whereas Fluegellaenge and
            ' Teilfederlaenge above go to tblDatenZusatz.
            Case clsEnums.eEditDataField.Gewicht : FieldString = "Masse"
            Case clsEnums.eEditDataField.Unterarmlaenge : FieldString = "LenUnterarm"
            Case clsEnums.eEditDataField.Finger5laenge : FieldString = "Len5Finger"
            Case clsEnums.eEditDataField.Daumenlaenge : FieldString = "LenDaumen"
            Case clsEnums.eEditDataField.GeprueftAm : FieldString = "Datum_GeprueftAm"
            ' GeprueftVon returns the Beobachter list but sets no label column, so
            ' StoreLogForDaten writes only the GUID entry for it.
            Case clsEnums.eEditDataField.GeprueftVon : FieldString = "GUID_GeprueftVon" : StoreOfField = clsMemoryData.eMemoryDataType.Beobachter
            Case clsEnums.eEditDataField.Besitzer : FieldString = "GUID_User"
            Case clsEnums.eEditDataField.Ersteller : FieldString = "GUID_Creator"
            Case clsEnums.eEditDataField.Zusatzmodul : FieldString = "ID_AddIn"
            Case clsEnums.eEditDataField.Negativnachweis : FieldString = "ID_Art_Negativnachweis"
            Case clsEnums.eEditDataField.NichtKartiert : FieldString = "ID_Art_NichtKartiert"
            ' Monat / Jahr clears the date (clsBeobachtung.SetMonatJahrFromText); the month and year are stored with it.
            Case clsEnums.eEditDataField.MonatJahr : FieldString = "Datum"
            Case clsEnums.eEditDataField.GeprueftInfo : FieldString = "Geprueft_Info"
            Case clsEnums.eEditDataField.Genauigkeit_Anzahl : FieldString = "ID_GenauigkeitAnzahl"
            Case clsEnums.eEditDataField.Genauigkeit_Datum : FieldString = "ID_GenauigkeitDatum"
            Case clsEnums.eEditDataField.Quartiertyp, clsEnums.eEditDataField.Habitat, clsEnums.eEditDataField.Toleranz, clsEnums.eEditDataField.Substrat, clsEnums.eEditDataField.Substratzustand, clsEnums.eEditDataField.Deckungsgrad, clsEnums.eEditDataField.Traegerbaum, clsEnums.eEditDataField.Besatz, clsEnums.eEditDataField.Revierstatus
                ' The column is the member name with an ID_ prefix, for example Habitat becomes
                ' "ID_Habitat" in tblDaten.
                FieldString = "ID_" & oField.ToString
            Case clsEnums.eEditDataField.Atlas, clsEnums.eEditDataField.Herkunft, clsEnums.eEditDataField.Sammlung
                ' The same rule with a GUID_ prefix, for example Atlas becomes "GUID_Atlas".
                FieldString = "GUID_" & oField.ToString
            ' Any field not listed is logged to tblDaten under its enum member name (a column of that name
            ' or none: clsBeobachtungenEdit stores such a field only where tblDaten has that column).
            Case Else
                ' Repeats the default set at the top, so both the table and the column are fixed
                ' on this path whatever the caller passed in.
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = oField.ToString
        End Select
    End Function


#End Region

#Region "Properties"
    ''' <summary>
    ''' Signature of the parameterless step event, which drops the step type that _App supplies.
    ''' </summary>
    Public Delegate Sub Progress_PerformProgressStepEventHandler()
    ''' <summary>
    ''' Carries the info text and the maximum step count that a progress display needs before steps
    ''' begin.
    ''' </summary>
    Public Delegate Sub Progress_SetProgressDataEventHandler(ByVal InfoText As String, ByVal MaxValue As Integer)
#End Region

#Region "Events"
    ''' <summary>
    ''' The Type argument is not passed on, so listeners cannot tell the kinds of step apart.
    ''' </summary>
    Private Sub _App_PerformProgressStep(Type As clsApplication_NetObjects.eProgressStepType) Handles _App.PerformProgressStep

        RaiseEvent Progress_PerformProgressStep()

    End Sub

    ''' <summary>
    ''' InfoText and MaxValue are passed through unchanged.
    ''' </summary>
    Private Sub _App_SetProgressData(InfoText As String, MaxValue As Integer) Handles _App.SetProgressData
        RaiseEvent Progress_SetProgressData(InfoText, MaxValue)

    End Sub

#End Region

End Class
