' Holds one observation record and a companion record of mapping results. clsBeobachtungData is
' filled either through its full constructor or through FromDataRow, and both paths turn the text
' fields Raster and LAEARaster into integers, storing 0 for text IsNumber rejects. ToString and
' ToInteger expose the record's GUID and its numeric ID. clsBeobachtungMappingData keeps nullable
' lookup IDs and a remark log that grows by one line per call.
Imports NORNERIO.Standard.Components.clsGlobalFunctions

''' <summary>
''' This Class holds the Data of one row of Tables 'tblBeobachtungsdaten' and 'tblTaxon'.
''' </summary>
Public Class clsBeobachtungData

    Public Property ID_Daten As Integer = 0
    Public Property GUID_Daten As String = ""
    Public Property ID_Art As Integer = 0

    Public Property ID_Nachweissicherheit As Integer = 0

    Public Property ID_Qualitaet As Integer = 0

    Public Property ID_Toleranz As Integer = 0
    Public Property Jahr() As Integer = 0

    Public Property xWGS84() As Double = 0.0R
    Public Property yWGS84() As Double = 0.0R

    Public Property MTB As Integer = 0

    Public Property Raster As Integer = 0

    Public Property LAEACellCode As Integer = 0


    Public Property LAEA1CellCode As Integer = 0

    Public Property LAEARaster As Integer = 0


    Public Property Art_Deutsch() As String = ""

    Public Property Art_Wissenschaftlich() As String = ""
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Raster and LAEARaster arrive as strings and are trimmed before parsing, so neither may be
    ''' Nothing or Trim throws a NullReferenceException. ID_Toleranz is a Double narrowed to the
    ''' Integer property on assignment with Visual Basic rounding, so 2.5 becomes 2 and 3.5 becomes
    ''' 4.
    ''' </summary>
    Public Sub New(ID_Daten As Integer, GUID_Daten As String, ID_Art As Integer, ID_Nachweissicherheit As Integer, ID_Qualitaet As Integer,
                   Jahr As Integer, xWGS84 As Double, yWGS84 As Double, ID_Toleranz As Double, MTB As Integer, Raster As String,
                   LAEACellCode As Integer, LAEARaster As String, LAEA1CellCode As Integer,
                   Art_Deutsch As String, Art_Wissenschaftlich As String)

        Me.ID_Daten = ID_Daten
        Me.GUID_Daten = GUID_Daten
        Me.ID_Art = ID_Art
        Me.ID_Nachweissicherheit = ID_Nachweissicherheit
        Me.ID_Qualitaet = ID_Qualitaet
        Me.xWGS84 = xWGS84
        Me.yWGS84 = yWGS84
        Me.Jahr = Jahr
        Me.MTB = MTB
        ' A value such as " 12 " is trimmed to "12", passes IsNumber and is stored as 12; text
        ' IsNumber rejects is stored as 0 instead of raising a conversion error.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Raster.Trim) Then
            Me.Raster = CInt(Raster.Trim)
        Else
            Me.Raster = 0
        End If

        Me.LAEACellCode = LAEACellCode
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(LAEARaster.Trim) Then
            Me.LAEARaster = CInt(LAEARaster.Trim)
        Else
            Me.LAEARaster = 0
        End If

        Me.ID_Toleranz = ID_Toleranz
        Me.LAEA1CellCode = LAEA1CellCode
        Me.Art_Deutsch = Art_Deutsch
        Me.Art_Wissenschaftlich = Art_Wissenschaftlich


    End Sub

    ''' <summary>
    ''' Each field is set only when the row's table has a column of exactly that name, so missing
    ''' columns keep the declared defaults on a fresh instance and keep earlier values on a reused
    ''' one. Every cell goes through NZ with 0 or an empty string as the default; oDataRow must not
    ''' be Nothing.
    ''' </summary>
    Public Sub FromDataRow(ByVal oDataRow As DataRow)

        If oDataRow.Table.Columns.Contains("ID_Daten") Then ID_Daten = NZ(oDataRow("ID_Daten"), 0)
        If oDataRow.Table.Columns.Contains("GUID_Daten") Then GUID_Daten = NZ(oDataRow("GUID_Daten"), "").ToString
        If oDataRow.Table.Columns.Contains("ID_Art") Then ID_Art = NZ(oDataRow("ID_Art"), 0)
        If oDataRow.Table.Columns.Contains("ID_Nachweissicherheit") Then ID_Nachweissicherheit = NZ(oDataRow("ID_Nachweissicherheit"), 0)
        If oDataRow.Table.Columns.Contains("ID_Qualitaet") Then ID_Qualitaet = NZ(oDataRow("ID_Qualitaet"), 0)
        If oDataRow.Table.Columns.Contains("Jahr") Then Jahr = NZ(oDataRow("Jahr"), 0)
        If oDataRow.Table.Columns.Contains("xWGS84") Then xWGS84 = NZ(oDataRow("xWGS84"), 0)
        If oDataRow.Table.Columns.Contains("yWGS84") Then yWGS84 = NZ(oDataRow("yWGS84"), 0)
        If oDataRow.Table.Columns.Contains("ID_Toleranz") Then ID_Toleranz = NZ(oDataRow("ID_Toleranz"), 0)
        If oDataRow.Table.Columns.Contains("MTB") Then MTB = NZ(oDataRow("MTB"), 0)
        ' The cell is passed through NZ twice, once for the IsNumber test and once for CInt, so
        ' both see the same trimmed text; a non-numeric cell yields 0.
        If oDataRow.Table.Columns.Contains("Raster") Then Raster = If(NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(oDataRow("Raster"), "").ToString.Trim), CInt(NZ(oDataRow("Raster"), "").ToString.Trim), 0)
        If oDataRow.Table.Columns.Contains("LAEACellCode") Then LAEACellCode = NZ(oDataRow("LAEACellCode"), 0)
        If oDataRow.Table.Columns.Contains("LAEARaster") Then LAEARaster = If(NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(oDataRow("LAEARaster"), "").ToString.Trim), CInt(NZ(oDataRow("LAEARaster"), "").ToString.Trim), 0)
        If oDataRow.Table.Columns.Contains("LAEA1CellCode") Then LAEA1CellCode = NZ(oDataRow("LAEA1CellCode"), 0)
        If oDataRow.Table.Columns.Contains("Art_Deutsch") Then Art_Deutsch = NZ(oDataRow("Art_Deutsch"), "")
        If oDataRow.Table.Columns.Contains("Art_Wissenschaftlich") Then Art_Wissenschaftlich = NZ(oDataRow("Art_Wissenschaftlich"), "")

    End Sub

    ''' <summary>
    ''' Anything that displays this object through ToString shows the GUID as formatted by
    ''' FormatGUID_Std, not the integer ID.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return FormatGUID_Std(GUID_Daten)
    End Function

    ''' <summary>
    ''' Gives the integer key, the counterpart to the GUID that ToString returns.
    ''' </summary>
    Public Function ToInteger() As Integer
        Return ID_Daten
    End Function

End Class

#Region "BeoMapping"

''' <summary>
''' This Class is used to add useful infos what you have done with this Data in Mapping
''' </summary>
Public Class clsBeobachtungMappingData

    Private _MappingBemerkung As New Text.StringBuilder
    ''' <summary>
    ''' Nullable so that Nothing marks a lookup the mapping did not set, distinct from an ID of 0;
    ''' the same holds for every ID below.
    ''' </summary>
    Public Property ID_Verhalten As Integer? = Nothing
    Public Property ID_Reproduktion As Integer? = Nothing
    Public Property ID_Nachweistyp As Integer? = Nothing
    Public Property ID_Einheit As Integer? = Nothing
    Public Property ID_Toleranz As Integer? = Nothing
    Public Property ID_Qualitaet As Integer? = Nothing
    Public Property ID_GenauigkeitDatum As Integer? = Nothing
    Public Property ID_GenauigkeitAnzahl As Integer? = Nothing
    Public Property ID_Nachweissicherheit As Integer? = Nothing
    Public Property ID_Alter As Integer? = Nothing
    Public Property ID_Habitat As Integer? = Nothing
    Public Property ID_Besatz As Integer? = Nothing
    Public Property ID_Revierstatus As Integer? = Nothing
    Public Property ID_Quartiertyp As Integer? = Nothing
    Public Property ID_Material As Integer? = Nothing
    Public Property ID_Geschlecht As Integer? = Nothing
    Public Property ID_Art As Integer? = Nothing


    Public ReadOnly Property MappingBemerkung() As String
        Get
            Return _MappingBemerkung.ToString
        End Get
    End Property

    Public Sub AddMappingBemerkung(ByVal Bemerkung As String)
        ' The CRLF is added only before the second and later remarks, so adding "a" then "b" gives
        ' "a", CRLF, "b" with no leading or trailing line break.
        If _MappingBemerkung.Length > 0 Then
            _MappingBemerkung.Append(vbCrLf)
        End If

        _MappingBemerkung.Append(Bemerkung)
    End Sub

End Class

#End Region
