Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Windows.Forms

Partial Public Class clsBeobachtungenEdit

#Region "Declarations"
    Public Enum eSpecialFunctions
        CalculateHoehe = 1
        CalculateOrtsbezeichnung = 2
        None = 0
    End Enum

#End Region

#Region "Functions"

    ''' <summary>
    ''' Writes one batch of change-log entries for a field set on many records at once. The target
    ''' table (tblDaten or tblDatenZusatz) and the column names are chosen by field.
    ''' </summary>
    Private Sub StoreLogForDaten(oGUIDs As List(Of String), oField As clsEnums.eEditDataField, Value As String)

        ' This is only a starting value; every branch that does not exit sets the table again.
        Dim oLogTable As clsDatenLog.eLogTable = clsDatenLog.eLogTable.tblDaten
        Dim FieldString As String = ""
        Dim FieldTextString As String = ""
        Dim ValueText As String = ""


        ' Value must not be Nothing, since Trim is called on it. The "- keine Auswahl -"
        ' placeholder is matched after trimming and ignoring case, and is logged as an empty
        ' value. Because "" is not numeric, no label lookup runs, so the label row also gets an
        ' empty value.
        If Value.Trim.ToLower = "- keine Auswahl -".ToLower Then Value = ""

        Select Case oField
            ' Art, Geschlecht and Biotop log only the ID column, with no label row.
            Case clsEnums.eEditDataField.Art
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Art"
            Case clsEnums.eEditDataField.Reproduktion
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Reproduktion"
                FieldTextString = "Reproduktion"

                ' The label is looked up only for numeric values. Otherwise ValueText stays "" and
                ' the label row is written empty. Labels are always taken in German, whatever the
                ' UI language.
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Reproduktion, CInt(Value), clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.VerhaltenZustand
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Verhalten"
                FieldTextString = "Verhalten"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Verhalten, CInt(Value), clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.Nachweistyp
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Nachweistyp"
                FieldTextString = "Nachweistyp"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweistyp, CInt(Value), clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.Qualitaet
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Qualitaet"
                FieldTextString = "Qualitaet"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Qualitaet, CInt(Value), clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.Einheit
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Einheit"
                FieldTextString = "Einheit"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Einheit, CInt(Value), clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.Alter
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Alter"
                FieldTextString = "Alter"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Alter, CInt(Value), clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.B_Status_1
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_BStatus_1"
                FieldTextString = "BStatus_1"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BStatus1, CInt(Value), clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.B_Status_3
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_BStatus_3"
                FieldTextString = "BStatus_3"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BStatus3, CInt(Value), clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.B_Status_4
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_BStatus_4"
                FieldTextString = "BStatus_4"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.BStatus4, CInt(Value), clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.VerifikationRingnummer
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_VerifikationRing"
                FieldTextString = "VerifikationRing"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.VerifikationRingnummer, CInt(Value), clsEnums.eSprache.German)
                End If
            ' Brutstatus is logged under the BStatus_2 columns, between B_Status_1 and B_Status_3.
            Case clsEnums.eEditDataField.Brutstatus
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_BStatus_2"
                FieldTextString = "BStatus_2"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Brutstatus, CInt(Value), clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.Fundstatus
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_Fundstatus"
                FieldTextString = "Fundstatus"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Fundstatus, CInt(Value), clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.Fundursache
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_Fundursache"
                FieldTextString = "Fundursache"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Fundursache, CInt(Value), clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.Fundzustand
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_Fundzustand"
                FieldTextString = "Fundzustand"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Fundzustand, CInt(Value), clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.Geschlecht
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_Geschlecht"
            ' Free-text and value fields (Ortsbezeichnung, Hoehe, Fundpunkt, Datum) log the raw
            ' value only.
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
            Case clsEnums.eEditDataField.Beobachter
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "GUID_Beobachter"
                FieldTextString = "Beobachter"
                ' The lookup here receives Value as a string rather than converted with CInt.
                ' Bestimmer uses the same Beobachter lookup list.
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, Value, clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.Bestimmer
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "GUID_Bestimmer"
                FieldTextString = "Bestimmer"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, Value, clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.Verwendung
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Verwendung"
                FieldTextString = "Verwendung"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Verwendung, CInt(Value), clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.Herausgabegenauigkeit
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Herausgabegenauigkeit"
                FieldTextString = "Herausgabegenauigkeit"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Herausgabe, CInt(Value), clsEnums.eSprache.German)
                End If
            Case clsEnums.eEditDataField.Nachweissicherheit
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Nachweissicherheit"
                FieldTextString = "Nachweissicherheit"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweissicherheit, CInt(Value), clsEnums.eSprache.German)
                End If
            ' The ID column name is shorter than the label column name. The label comes from the
            ' same lookup list as Nachweissicherheit.
            Case clsEnums.eEditDataField.Nachweissicherheit_Erstbewertung
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = "ID_Nachweissicherheit_Erst"

                FieldTextString = "Nachweissicherheit_Erstbewertung"
                If clsGlobalFunctions.IsNumber(Value) Then
                    ValueText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweissicherheit, CInt(Value), clsEnums.eSprache.German)
                End If
            ' Validity and print-status flags write no log entries at all. The method returns
            ' before ClearLogs, so the pending log for either table is left untouched.
            Case clsEnums.eEditDataField.DataValid, clsEnums.eEditDataField.KorrekturDataValid, clsEnums.eEditDataField.DruckstatusValid, clsEnums.eEditDataField.DataValidAll
                Exit Sub
            Case clsEnums.eEditDataField.Biotop
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = "ID_Biotop"
            ' These fields use the enum member name as the column name in tblDatenZusatz, so
            ' renaming an enum member changes the logged column name.
            Case clsEnums.eEditDataField.WeitereBeobachter, clsEnums.eEditDataField.Fluegellaenge, clsEnums.eEditDataField.Teilfederlaenge, clsEnums.eEditDataField.Bearbeitungsstatus, clsEnums.eEditDataField.Fett, clsEnums.eEditDataField.Muskel, clsEnums.eEditDataField.Durchgang
                oLogTable = clsDatenLog.eLogTable.tblDatenZusatz
                FieldString = oField.ToString
            ' Any field not listed is logged to tblDaten under its enum member name.
            Case Else
                oLogTable = clsDatenLog.eLogTable.tblDaten
                FieldString = oField.ToString
        End Select

        ' Guards against writing rows with no column name.
        If FieldString.Trim = "" Then Exit Sub

        ' The table's log is cleared first, the rows are added, and Store runs once after the
        ' loop. One Store call therefore covers the whole batch. With an empty oGUIDs list,
        ' ClearLogs and Store still run but no rows are added.
        Application.NetObjects.DatenLog.ClearLogs(oLogTable)

        ' Each GUID gets one row for the ID column, plus one row for the label column when
        ' FieldTextString is set. For example, 3 GUIDs with Reproduktion give 6 rows, and 3 GUIDs
        ' with Art give 3 rows.
        For Each GUID As String In oGUIDs
            ' The fixed reason text marks the entry as a batch edit from the list view.
            Application.NetObjects.DatenLog.AddLog(GUID, oLogTable, FieldString, "", Value, "Stapelverarbeitung über Listenansicht", "")
            If FieldTextString.Trim <> "" Then
                Application.NetObjects.DatenLog.AddLog(GUID, oLogTable, FieldTextString, "", ValueText, "Stapelverarbeitung über Listenansicht", "")
            End If
        Next

        Application.NetObjects.DatenLog.Store(oLogTable)

    End Sub


#End Region

#Region "Properties"
    ''' <summary>
    ''' Signatures of the progress events re-raised from the application object.
    ''' </summary>
    Public Delegate Sub Progress_PerformProgressStepEventHandler()
    Public Delegate Sub Progress_SetProgressDataEventHandler(ByVal InfoText As String, ByVal MaxValue As Integer)
#End Region

#Region "Events"
    ''' <summary>
    ''' The step type is dropped, so every step type raises the same parameterless event.
    ''' </summary>
    Private Sub _App_PerformProgressStep(Type As clsApplication_NetObjects.eProgressStepType) Handles _App.PerformProgressStep

        RaiseEvent Progress_PerformProgressStep()

    End Sub

    ''' <summary>
    ''' Info text and maximum are passed on unchanged.
    ''' </summary>
    Private Sub _App_SetProgressData(InfoText As String, MaxValue As Integer) Handles _App.SetProgressData
        RaiseEvent Progress_SetProgressData(InfoText, MaxValue)

    End Sub

#End Region

End Class
