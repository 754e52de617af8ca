' Builds a udtFieldData column description for one clsEnums.eDataTransferField value. GetFieldData
' first gives every member a default, taking the caption and a provisional field name from
' clsEnums.GetEnumDescription. It then runs four independent Select Case blocks in sequence: one
' fixes the field name, one the data type, one the numeric length and precision, and one the text
' length. Because the blocks are separate, a single item can be changed by several of them, and an
' item that no block lists keeps every default. Each call returns a fresh structure, and no state
' is kept between calls.
Imports DevExpress.Utils.Gesture
Imports NetTopologySuite.Geometries
Partial Public Class clsDatenTransfer

    ''' <summary>
    ''' Delegate signature for a handler that receives one action description as a string.
    ''' </summary>
    Public Delegate Sub LogActionEventHandler(Action As String)
    ''' <summary>
    ''' Same shape as LogActionEventHandler, but the single string carries an error message.
    ''' </summary>
    Public Delegate Sub LogErrorEventHandler(ErrMsg As String)

    ''' <summary>
    ''' Value type describing one transfer column as filled by GetFieldData; being a Structure, it
    ''' is copied on assignment, so editing a returned copy does not affect other copies.
    ''' </summary>
    Structure udtFieldData
        ''' <summary>
        ''' Column name after the mapping and colon clean-up in GetFieldData; unlike Caption, it
        ''' never keeps a colon after that clean-up.
        ''' </summary>
        Dim FieldName As String
        ''' <summary>
        ''' Display text taken unchanged from the enum description, colons included.
        ''' </summary>
        Dim Caption As String
        ''' <summary>
        ''' Maximum text length; 255 by default, with Raster (5) and Bemerkung (0) as the only
        ''' exceptions set in GetFieldData.
        ''' </summary>
        Dim TextField_Length As Integer
        ''' <summary>
        ''' System_String unless the second Select Case in GetFieldData lists the item.
        ''' </summary>
        Dim DataType As NORNERIO.Standard.BaseClasses.Enums.eBasisDataTypes
        ''' <summary>
        ''' GetFieldData only ever gives this its initial value and never fills it per item.
        ''' </summary>
        Dim SQLFieldType As String
        ''' <summary>
        ''' False for every item produced by GetFieldData.
        ''' </summary>
        Dim TextField_UseUniCodeText As Boolean
        ''' <summary>
        ''' Total digits, default 18; only Monat, Jahr, MTB and MTBQ get smaller values.
        ''' </summary>
        Dim NumberField_Length As Integer
        ''' <summary>
        ''' Digits after the decimal point, default 8, so an integer-typed item keeps 8 unless it is
        ''' one of the four items reset to 0.
        ''' </summary>
        Dim NumberField_Precision As Integer
    End Structure

    ''' <summary>
    ''' Noch unvollständige Liste der ermöglichte Feldeigenschaften
    ''' </summary>
    Function GetFieldData(Item As clsEnums.eDataTransferField) As udtFieldData
        ' Assigning to the function name sets the return value, and the With block edits that
        ' value in place, so no explicit Return is needed.
        GetFieldData = New udtFieldData
        With GetFieldData
            ' Caption and FieldName both start from the same enum description; only FieldName is
            ' later overwritten or cleaned.
            .Caption = clsEnums.GetEnumDescription(Item)
            .FieldName = clsEnums.GetEnumDescription(Item)
            .DataType = NORNERIO.Standard.BaseClasses.Enums.eBasisDataTypes.System_String
            .TextField_Length = 255
            .TextField_UseUniCodeText = False
            .NumberField_Length = 18
            .NumberField_Precision = 8
            .SQLFieldType = ""


            ' Replaces the provisional name with a fixed column name for listed items. Most names
            ' match the enum member name, but some differ: Alter becomes Altersdefinition,
            ' Anzahl_Min becomes Anzahl, Geprueft_Info becomes GeprueftInfo and Natura2000 becomes
            ' FFH. Items not listed, such as ID_Art or Datum, keep the description text.
            Select Case Item
                Case clsEnums.eDataTransferField.Weitere_Beobachter
                    .FieldName = "Weitere_Beobachter"
                Case clsEnums.eDataTransferField.Details
                    .FieldName = "Details"
                ' Items listed here can also appear in the type block below, so AnzahlMaennl, for
                ' example, ends with both this fixed name and System_Integer.
                Case clsEnums.eDataTransferField.AnzahlMaennl
                    .FieldName = "AnzahlMaennl"
                Case clsEnums.eDataTransferField.AnzahlWeibl
                    .FieldName = "AnzahlWeibl"
                Case clsEnums.eDataTransferField.AnzahlBluehend
                    .FieldName = "AnzahlBluehend"
                Case clsEnums.eDataTransferField.AnzahlNichtBluehend
                    .FieldName = "AnzahlNichtBluehend"
                Case clsEnums.eDataTransferField.Alter
                    .FieldName = "Altersdefinition"
                Case clsEnums.eDataTransferField.Anzahl_Max
                    .FieldName = "Anzahl_Max"
                Case clsEnums.eDataTransferField.Anzahl_Min
                    .FieldName = "Anzahl"
                Case clsEnums.eDataTransferField.GenauigkeitAnzahl
                    .FieldName = "GenauigkeitAnzahl"
                Case clsEnums.eDataTransferField.GenauigkeitDatum
                    .FieldName = "GenauigkeitDatum"
                Case clsEnums.eDataTransferField.Datum_GeprueftAm
                    .FieldName = "Datum_GeprueftAm"
                Case clsEnums.eDataTransferField.GeprueftVon
                    .FieldName = "GeprueftVon"
                Case clsEnums.eDataTransferField.Geprueft_Info
                    .FieldName = "GeprueftInfo"
                Case clsEnums.eDataTransferField.Art_Deutsch
                    .FieldName = "Art_Deutsch"
                Case clsEnums.eDataTransferField.Art_Wissenschaftlich
                    .FieldName = "Art_Wissenschaftlich"
                Case clsEnums.eDataTransferField.Autor
                    .FieldName = "Autor"
                Case clsEnums.eDataTransferField.Natura2000
                    .FieldName = "FFH"
                Case clsEnums.eDataTransferField.BNatSchG
                    .FieldName = "BNatSchG"
                Case clsEnums.eDataTransferField.RL_DL
                    .FieldName = "RL_DL"
                Case clsEnums.eDataTransferField.RL_BB
                    .FieldName = "RL_BB"
                Case clsEnums.eDataTransferField.RL_BE
                    .FieldName = "RL_BE"
                Case clsEnums.eDataTransferField.RL_BW
                    .FieldName = "RL_BW"
                Case clsEnums.eDataTransferField.RL_BY
                    .FieldName = "RL_BY"
                Case clsEnums.eDataTransferField.RL_HB
                    .FieldName = "RL_HB"
                Case clsEnums.eDataTransferField.RL_HE
                    .FieldName = "RL_HE"
                Case clsEnums.eDataTransferField.RL_HH
                    .FieldName = "RL_HH"
                Case clsEnums.eDataTransferField.RL_MV
                    .FieldName = "RL_MV"
                Case clsEnums.eDataTransferField.RL_NI
                    .FieldName = "RL_NI"
                Case clsEnums.eDataTransferField.RL_NW
                    .FieldName = "RL_NW"
                Case clsEnums.eDataTransferField.RL_RP
                    .FieldName = "RL_RP"
                Case clsEnums.eDataTransferField.RL_SH
                    .FieldName = "RL_SH"
                Case clsEnums.eDataTransferField.RL_SL
                    .FieldName = "RL_SL"
                Case clsEnums.eDataTransferField.RL_SN
                    .FieldName = "RL_SN"
                Case clsEnums.eDataTransferField.RL_ST
                    .FieldName = "RL_ST"
                Case clsEnums.eDataTransferField.RL_TH
                    .FieldName = "RL_TH"
                Case clsEnums.eDataTransferField.SystemCode
                    .FieldName = "SystemCode"
                Case clsEnums.eDataTransferField.Art_Kuerzel
                    .FieldName = "Art_Kuerzel"
                Case clsEnums.eDataTransferField.ID_Gruppe
                    .FieldName = "ID_Gruppe"
                Case clsEnums.eDataTransferField.Artengruppe
                    .FieldName = "Artengruppe"

                Case clsEnums.eDataTransferField.Gewaesser
                    .FieldName = "Gewaesser"

                Case clsEnums.eDataTransferField.ID_Gewaessertyp
                    .FieldName = "ID_Gewaessertyp"

                Case clsEnums.eDataTransferField.Flag_Schutzwuerdigkeit
                    .FieldName = "Flag_Schutzwuerdigkeit"
                Case clsEnums.eDataTransferField.Gewaessertyp
                    .FieldName = "Gewaessertyp"
                Case clsEnums.eDataTransferField.GUID_Paechter
                    .FieldName = "GUID_Paechter"
                Case clsEnums.eDataTransferField.Paechter
                    .FieldName = "Paechter"
                Case clsEnums.eDataTransferField.GUID_Eigentuemer
                    .FieldName = "GUID_Eigentuemer"
                Case clsEnums.eDataTransferField.Eigentuemer
                    .FieldName = "Eigentuemer"

            End Select

            ' Runs for every item, including the fixed names set above. Everything up to and
            ' including the first colon is dropped and the rest is trimmed, so a description
            ' "Gruppe: Art" gives "Art".
            If .FieldName.Contains(":") = True Then
                .FieldName = .FieldName.Substring(.FieldName.IndexOf(":") + 1).Trim
            End If

            ' Further colons can survive the first step, and any that remain become underscores.
            ' For example, "a: b:c" is first cut to "b:c" and then becomes "b_c".
            If .FieldName.Contains(":") = True Then
                .FieldName = .FieldName.Replace(":", "_")
            End If


            ' Chooses the stored type. The ID_ items, the counts, Monat, Jahr, MTB, MTBQ, Hoehe
            ' and Kastennummer become System_Integer, and the GUID_ items become System_GUID.
            ' Datum and Datum_GeprueftAm become System_Date, and the two Flag_ items
            ' System_Boolean. Everything else, including the RL_ fields, stays System_String.
            Select Case Item
                Case clsEnums.eDataTransferField.ID_Art
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Art_Negativnachweis
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Gruppe
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Art_NichtKartiert
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Kategorie
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Toleranz
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Verhalten
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Reproduktion
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Nachweistyp
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Qualitaet
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Besatz
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Revierstatus
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Quartiertyp
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Herausgabegenauigkeit
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Verwendung
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Alter
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_GenauigkeitDatum
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Nachweissicherheit
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_GenauigkeitAnzahl
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Geschlecht
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer

                Case clsEnums.eDataTransferField.GUID_Beobachter
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_GUID
                Case clsEnums.eDataTransferField.GUID_Bestimmer
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_GUID
                Case clsEnums.eDataTransferField.GUID_Sammlung
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_GUID
                Case clsEnums.eDataTransferField.GUID_Herkunft
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_GUID
                Case clsEnums.eDataTransferField.GUID_Atlas
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_GUID
                Case clsEnums.eDataTransferField.GUID_Datenbankherkunft
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_GUID
                Case clsEnums.eDataTransferField.GUID_GeprueftVon
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_GUID

                Case clsEnums.eDataTransferField.Datum
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Date
                Case clsEnums.eDataTransferField.Datum_GeprueftAm
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Date
                Case clsEnums.eDataTransferField.Monat
                    ' Monat and Jahr are typed integer here and also receive narrow number lengths
                    ' in the next block.
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.Jahr
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer

                Case clsEnums.eDataTransferField.MTB
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.MTBQ
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.Hoehe
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.AnzahlMaennl
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.AnzahlWeibl
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.AnzahlBluehend
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.AnzahlNichtBluehend
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.Anzahl_Min
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.Anzahl_Max
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.Flag_Basisort
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Boolean

                Case clsEnums.eDataTransferField.ID_Kastentyp
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Landschaftstyp
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Gewaessertyp
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.Flag_Schutzwuerdigkeit
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Boolean
                Case clsEnums.eDataTransferField.Kastennummer
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Naturraum
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.ID_Einzugsgebiet
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_Integer
                Case clsEnums.eDataTransferField.GUID_Paechter
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_GUID
                Case clsEnums.eDataTransferField.GUID_Eigentuemer
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_GUID
                Case clsEnums.eDataTransferField.GUID_Bearbeiter
                    .DataType = Standard.BaseClasses.Enums.eBasisDataTypes.System_GUID

                ' The empty Case Else leaves unlisted items at System_String.
                Case Else
            End Select

            ' Only these four items narrow the 18/8 default. For example, Jahr ends with length 4
            ' and precision 0, while Hoehe, although typed System_Integer, keeps length 18 and
            ' precision 8.
            Select Case Item
                Case clsEnums.eDataTransferField.Monat
                    .NumberField_Length = 2
                    .NumberField_Precision = 0
                Case clsEnums.eDataTransferField.Jahr
                    .NumberField_Length = 4
                    .NumberField_Precision = 0
                Case clsEnums.eDataTransferField.MTB
                    .NumberField_Length = 4
                    .NumberField_Precision = 0
                Case clsEnums.eDataTransferField.MTBQ
                    ' MTBQ allows a single digit.
                    .NumberField_Length = 1
                    .NumberField_Precision = 0
                Case Else
            End Select

            ' Adjusts the text length that otherwise stays 255; this is set regardless of
            ' DataType, so numeric and GUID items also carry 255.
            Select Case Item
                Case clsEnums.eDataTransferField.Raster
                    .TextField_Length = 5
                Case clsEnums.eDataTransferField.Bemerkung
                    ' Bemerkung is the only item given 0 instead of 255.
                    .TextField_Length = 0
                Case Else
            End Select


        End With
    End Function


End Class ' clsDatenTransfer
