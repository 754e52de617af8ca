' Decides whether an FFH data row counts as filled by reducing it to one common set of arguments
' for GetFFHRowStatusIsFilledInt. The public entry point checks the row's table. Rows without a
' Wert_String column are treated as grid rows and go to the private Ext helper, which cleans the
' displayed text. Rows with typed value columns are handled inline: the numeric column that
' matches the data type is turned into text. Both paths use an empty string to mean that no value
' was entered.
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Partial Public Class clsFunctions

    ''' <summary>
    ''' For grid rows, the text is stripped of the no-selection placeholder, the unit and, for
    ''' percent types, the percent sign, so that only the entered value is left. For example, "12.5
    ''' %" under DT_Prozent becomes "12.5".
    ''' </summary>
    Private Function GetFFHRowStatusIsFilledExt(oRow As DataRow) As Boolean

        Dim sWert As String = NZ(oRow.Item("Wert_Grid"), "").ToString.Trim.Replace("- keine Auswahl -", "")
        Dim sBemerkung As String = NZ(oRow.Item("Bemerkung_Grid"), "").ToString.Trim
        Dim iBewertung As Integer = NZ(oRow.Item("Bewertung_Grid"), 0)
        Dim bFlagBegruendung As Boolean = NZ(oRow.Item("Flag_Begruendung"), 0)
        Dim dBewertungGutachterlich As Integer = NZ(oRow.Item("Bewertung_Gutachterlich_Grid"), 0)
        Dim sBegruendungGutachterlich As String = NZ(oRow.Item("Gutachterlich_Begruendung_Grid"), "").ToString.Trim
        Dim eDataType As clsEnums.eFFHDataType = NZ(oRow.Item("ID_DataType"), 0)

        ' The unit is removed only when it is non-blank, because String.Replace throws on an empty
        ' search string. For example, "3 ha" with unit "ha" gives "3".
        If NZ(oRow.Item("Einheit"), "").ToString.Trim <> "" Then sWert = sWert.Replace(NZ(oRow.Item("Einheit"), "").ToString.Trim, "").Trim
        Select Case CType(NZ(oRow.Item("ID_DataType"), 0), clsEnums.eFFHDataType)
            Case clsEnums.eFFHDataType.DT_Prozent, clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung
                sWert = sWert.Replace("%", "").Trim
        End Select

        Return GetFFHRowStatusIsFilledInt(eDataType,
                                          sWert,
                                          sBemerkung,
                                          iBewertung,
                                          dBewertungGutachterlich,
                                          bFlagBegruendung,
                                          sBegruendungGutachterlich)

    End Function


    ''' <summary>
    ''' The path is chosen by whether the table has a Wert_String column. ID_KBSLRT is optional;
    ''' when it is absent, the value stays 0 and the group-specific handling below is skipped.
    ''' </summary>
    Public Function GetFFHRowStatusIsFilled(oRow As DataRow) As Boolean

        Dim iIDKBSLRT As Integer = 0

        If oRow.Table.Columns.Contains("Wert_String") = False Then
            Return GetFFHRowStatusIsFilledExt(oRow)
        End If

        If oRow.Table.Columns.Contains("ID_KBSLRT") = True Then iIDKBSLRT = NZ(oRow.Item("ID_KBSLRT"), 0)

        Dim sWert_String As String = NZ(oRow.Item("Wert_String"), "").ToString.Trim
        ' A missing number defaults to -1, the marker that the data-type switch later turns into
        ' an empty string.
        Dim dWert_Double As Double = NZ(oRow.Item("Wert_Double"), -1)
        Dim iWert_Long As Integer = NZ(oRow.Item("Wert_Long"), -1)
        Dim sWert As String = NZ(oRow.Item("Wert"), "").ToString.Trim
        Dim iBewertung As Integer = NZ(oRow.Item("Bewertung"), 0)
        Dim dBewertungGutachterlich As Integer = NZ(oRow.Item("Bewertung_Gutachterlich"), 0)
        ' Any nonzero Flag_Begruendung value converts to True.
        Dim bFlagBegruendung As Boolean = NZ(oRow.Item("Flag_Begruendung"), 0)
        Dim sBegruendungGutachterlich As String = NZ(oRow.Item("Gutachterlich_Begruendung"), "").ToString.Trim
        Dim eDataType As clsEnums.eFFHDataType = NZ(oRow.Item("ID_DataType"), 0)

        If iIDKBSLRT > 0 Then
            Select Case iIDKBSLRT

                ' For the LRT area additional-info group, a zero counts as not entered. The string
                ' is cleared and both numbers are reset to the -1 marker.
                Case GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Zusatzinfo_LRT_Flaeche)
                    If sWert_String.Trim = "0" Then sWert_String = ""
                    If dWert_Double = 0 Then dWert_Double = -1
                    If iWert_Long = 0 Then iWert_Long = -1

            End Select
        End If

        ' For numeric types, Wert_String is replaced by the text of the matching numeric column,
        ' and "-1" becomes empty. For example, a missing Wert_Double gives "", while 2.5 gives
        ' "2.5" in the current culture's format. A stored value of exactly -1 also reads as empty.
        ' Types not listed here keep Wert_String as it was read.
        Select Case eDataType

            Case clsEnums.eFFHDataType.DT_Double, clsEnums.eFFHDataType.DT_Prozent, clsEnums.eFFHDataType.DT_Double_ohne_Bewertung, clsEnums.eFFHDataType.DT_Prozent_ohne_Bewertung,
                 clsEnums.eFFHDataType.DT_Double_Wert_Optional, clsEnums.eFFHDataType.DT_Prozent_Wert_Optional

                sWert_String = dWert_Double
                If sWert_String.Trim = "-1" Then sWert_String = ""
            Case clsEnums.eFFHDataType.DT_Integer, clsEnums.eFFHDataType.DT_Integer_ohne_Bewertung, clsEnums.eFFHDataType.DT_Integer_Wert_Optional

                sWert_String = iWert_Long
                If sWert_String.Trim = "-1" Then sWert_String = ""

            Case clsEnums.eFFHDataType.DT_Zusatzinfo_Double, clsEnums.eFFHDataType.DT_Zusatzinfo_Double_UG, clsEnums.eFFHDataType.DT_Zusatzinfo_Double_TG,
                 clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent, clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent_UG, clsEnums.eFFHDataType.DT_Zusatzinfo_Prozent_TG

                sWert_String = dWert_Double
                If sWert_String.Trim = "-1" Then sWert_String = ""

            Case clsEnums.eFFHDataType.DT_Zusatzinfo_Integer, clsEnums.eFFHDataType.DT_Zusatzinfo_Integer_UG, clsEnums.eFFHDataType.DT_Zusatzinfo_Integer_TG

                sWert_String = iWert_Long
                If sWert_String.Trim = "-1" Then sWert_String = ""

        End Select

        Return GetFFHRowStatusIsFilledInt(eDataType,
                                          sWert_String,
                                          sWert,
                                          iBewertung,
                                          dBewertungGutachterlich,
                                          bFlagBegruendung,
                                          sBegruendungGutachterlich)
    End Function

End Class
