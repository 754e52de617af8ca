' Describes one data field and derives the names and types it takes in three targets: an Excel
' column, an ADO.NET DataColumn and a shape field built through
' NORNERIO.Standard.GIS.clsFunctions. Each target name is computed on every read. The Excel and
' DataColumn names start from FieldCaption or FieldName, and the shape name starts from
' InitShapeFieldName; a non-blank UserShapeFieldName overrides any of them. The name is then
' cleaned, cut to its length property and given its index as a suffix when that index exceeds 1.
' Key joins the numeric data source type and the field name, and is rebuilt whenever either
' changes. ToText and the Text constructor round-trip all settings as one pipe-separated line of
' fourteen parts.
Imports DotSpatial.Data
Imports System.Text
Imports NORNERIO.Standard.BaseClasses

Public Class clsShapeField

  ''' <summary>
  ''' Created on the first ShapeField read and reused by later reads of the same instance.
  ''' </summary>
  Private _GIS As NORNERIO.Standard.GIS.clsFunctions = Nothing

  ''' <summary>
  ''' Members carry implicit values starting at 0 (Favoriten = 0, Daten = 1). These numbers end up
  ''' in Key and in ToText output, so inserting or reordering members changes how stored text is
  ''' read back.
  ''' </summary>
  Public Enum eDataSourceType
    Favoriten
    Daten
    Arten
    Zusatzfelder
    Monitoringdaten
    OrtsDaten
    OrtsDetails
    ShapeData
    OtherData
    ArtenDetails
    BirdBase
    BatBase
    Anzahlen
    AufnahmeDaten
    AufnahmeDetails
    Wetterdaten
    Herkunft
    Sonderfunktion
    NetzCode
    VorkommenIDs
    Bearbeitungen
  End Enum

  ''' <summary>
  ''' ToText writes these numbers and the Text constructor casts them back, so existing values must
  ''' stay fixed.
  ''' </summary>
  Public Enum eFieldDataType
    tBoolean = 1
    tByte = 2
    tChar = 3
    tDateTime = 4
    tDecimal = 5
    tDouble = 6
    tGuid = 7
    tInt16 = 8
    tInt32 = 9
    tInt64 = 10
    tSByte = 11
    tSingle = 12
    tString = 13
    tTimeSpan = 14
    tUInt16 = 15
    tUInt32 = 16
    tUInt64 = 17
  End Enum

  Public Property FieldPrecision As Integer = 8
  Public Property FieldLength As Integer = 255
  Public Property FieldDataType As eFieldDataType = eFieldDataType.tString
  Public Property IsStandardField As Boolean = False
  Public Property IsVisible As Boolean = True
  ''' <summary>
  ''' Ten characters by default. ShapeFieldName cuts to this length, or to two less when an index
  ''' suffix is added.
  ''' </summary>
  Public Property ShapeFieldNameLength As Integer = 10
  Public Property InitShapeFieldName As String = ""
  Public Property UserShapeFieldName As String = ""
  Public Property FieldCaption As String = ""
  Public Property ExcelFieldNameIndex As Integer = 1
  Public Property DataColumnFieldNameIndex As Integer = 1
  Public Property ShapeFieldNameIndex As Integer = 1
  Public Property ExcelFieldNameLength As Integer = 64
  Public Property DataColumnFieldNameLength As Integer = 64

  Private _Key As String = ""
  ''' <summary>
  ''' Has no setter of its own. The DataSourceType and FieldName setters and both constructors
  ''' rebuild it. For Daten and "Art", the &amp; operator turns the enum into its number, giving
  ''' "1_Art".
  ''' </summary>
  ReadOnly Property Key As String
    Get
      Return _Key
    End Get
  End Property

  Private _DataSourceType As eDataSourceType = eDataSourceType.Daten
  Public Property DataSourceType As eDataSourceType
    Get
      Return _DataSourceType
    End Get
    Set(value As eDataSourceType)
      _DataSourceType = value
      _Key = _DataSourceType & "_" & _FieldName
    End Set
  End Property

  ''' <summary>
  ''' Booleans and all signed and unsigned 16/32/64-bit integers map to IntegerField, and Decimal,
  ''' Double and Single map to DoubleField. Byte, SByte, Char, DateTime, Guid, TimeSpan and String
  ''' fall through to StringField.
  ''' </summary>
  Public ReadOnly Property ShapeFieldType As NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType
    Get
      Select Case FieldDataType
        Case eFieldDataType.tBoolean, eFieldDataType.tInt16, eFieldDataType.tInt32, eFieldDataType.tInt64, eFieldDataType.tUInt16, eFieldDataType.tUInt32, eFieldDataType.tUInt64
          Return NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.IntegerField
        Case eFieldDataType.tDecimal, eFieldDataType.tDouble, eFieldDataType.tSingle
          Return NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.DoubleField
        Case Else
          Return NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType.StringField
      End Select
    End Get
  End Property

  ''' <summary>
  ''' Char maps to String rather than System.Char. Any value outside the enum also yields String.
  ''' </summary>
  Public ReadOnly Property DataColumnFieldType As Type
    Get
      Select Case FieldDataType
        Case eFieldDataType.tBoolean
          Return Type.GetType("System.Boolean")
        Case eFieldDataType.tByte
          Return Type.GetType("System.Byte")
        Case eFieldDataType.tChar
          Return Type.GetType("System.String")
        Case eFieldDataType.tDateTime
          Return Type.GetType("System.DateTime")
        Case eFieldDataType.tDecimal
          Return Type.GetType("System.Decimal")
        Case eFieldDataType.tGuid
          Return Type.GetType("System.Guid")
        Case eFieldDataType.tDouble
          Return Type.GetType("System.Double")
        Case eFieldDataType.tInt16
          Return Type.GetType("System.Int16")
        Case eFieldDataType.tInt32
          Return Type.GetType("System.Int32")
        Case eFieldDataType.tInt64
          Return Type.GetType("System.Int64")
        Case eFieldDataType.tSByte
          Return Type.GetType("System.SByte")
        Case eFieldDataType.tSingle
          Return Type.GetType("System.Single")
        Case eFieldDataType.tString
          Return Type.GetType("System.String")
        Case eFieldDataType.tTimeSpan
          Return Type.GetType("System.TimeSpan")
        Case eFieldDataType.tUInt16
          Return Type.GetType("System.UInt16")
        Case eFieldDataType.tUInt32
          Return Type.GetType("System.UInt32")
        Case eFieldDataType.tUInt64
          Return Type.GetType("System.UInt64")
        Case Else
          Return Type.GetType("System.String")
      End Select
    End Get
  End Property

  Private _FieldName As String = ""
  Public Property FieldName As String
    Get
      Return _FieldName
    End Get
    Set(value As String)
      _FieldName = value
      _Key = _DataSourceType & "_" & _FieldName
    End Set
  End Property

  ''' <summary>
  ''' The caption is used as it stands, but a blank caption falls back to the trimmed FieldName.
  ''' Unlike the DataColumn name, umlauts, dots and dashes are kept.
  ''' </summary>
  Public ReadOnly Property ExcelFieldName As String
    Get
      Dim strRet As String = FieldCaption
      If strRet.Trim = "" Then strRet = FieldName.Trim
      If UserShapeFieldName.Trim <> "" Then strRet = UserShapeFieldName
      strRet = strRet.Replace("(", "")
      strRet = strRet.Replace(")", "")
      strRet = strRet.Replace("/", "")
      strRet = strRet.Replace("  ", " ")
      strRet = strRet.Replace(" ", "_")
      strRet = strRet.Replace(":", "_")
      ' Each pass collapses one level of doubled underscores, so two passes reduce runs of up to
      ' four.
      strRet = strRet.Replace("__", "_")
      strRet = strRet.Replace("__", "_")
      ' With an index the name is cut to two characters less before "_n" is appended. With length
      ' 64 and index 3, a 70-character name becomes 62 characters plus "_3", giving 64. An index
      ' of 10 or more adds one character beyond the length.
      If ExcelFieldNameIndex > 1 Then
        If strRet.Length > ExcelFieldNameLength - 2 Then
          Return strRet.Substring(0, ExcelFieldNameLength - 2) & "_" & ExcelFieldNameIndex
        Else
          Return strRet & "_" & ExcelFieldNameIndex
        End If
      Else
        If strRet.Length > ExcelFieldNameLength Then
          Return strRet.Substring(0, ExcelFieldNameLength)
        Else
          Return strRet
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' Strips characters such as + ? . $ § / and parentheses, turns German umlauts into two letters
  ''' (ß is left as is), and makes dash, comma, colon and space into underscores. Example: "Anzahl
  ''' (Männchen)" becomes "Anzahl_Maennchen".
  ''' </summary>
  Public ReadOnly Property DataColumnFieldName As String
    Get
      Dim strRet As String = FieldCaption
      If strRet.Trim = "" Then strRet = FieldName.Trim
      If UserShapeFieldName.Trim <> "" Then strRet = UserShapeFieldName
      strRet = strRet.Replace("(", "")
      strRet = strRet.Replace(")", "")
      strRet = strRet.Replace("+", "")
      strRet = strRet.Replace("?", "")
      strRet = strRet.Replace(".", "")
      strRet = strRet.Replace("$", "")
      strRet = strRet.Replace("§", "")
      strRet = strRet.Replace("/", "")
      strRet = strRet.Replace("Ä", "Ae")
      strRet = strRet.Replace("Ö", "Oe")
      strRet = strRet.Replace("Ü", "Ue")
      strRet = strRet.Replace("ä", "ae")
      strRet = strRet.Replace("ü", "ue")
      strRet = strRet.Replace("ö", "oe")
      strRet = strRet.Replace("  ", " ")
      strRet = strRet.Replace("-", "_")
      strRet = strRet.Replace(",", "_")
      strRet = strRet.Replace(":", "_")
      strRet = strRet.Replace(" ", "_")
      strRet = strRet.Replace("__", "_")
      strRet = strRet.Replace("__", "_")
      strRet = strRet.Replace("__", "_")
      strRet = strRet.Replace("__", "_")
      ' Removes only one leading underscore, left for example by a caption that began with a space
      ' or dash.
      If strRet.StartsWith("_") Then strRet = strRet.Substring(1)
      If DataColumnFieldNameIndex > 1 Then
        If strRet.Length > DataColumnFieldNameLength - 2 Then
          Return strRet.Substring(0, DataColumnFieldNameLength - 2) & "_" & DataColumnFieldNameIndex
        Else
          Return strRet & "_" & DataColumnFieldNameIndex
        End If
      Else
        If strRet.Length > DataColumnFieldNameLength Then
          Return strRet.Substring(0, DataColumnFieldNameLength)
        Else
          Return strRet
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' Ignores FieldCaption and FieldName entirely. Without InitShapeFieldName or UserShapeFieldName
  ''' the result is blank, and ShapeField then returns Nothing.
  ''' </summary>
  Public ReadOnly Property ShapeFieldName As String
    Get
      Dim strRet As String = InitShapeFieldName
      If UserShapeFieldName.Trim <> "" Then strRet = UserShapeFieldName
      strRet = strRet.Replace("Ä", "Ae")
      strRet = strRet.Replace("Ö", "Oe")
      strRet = strRet.Replace("Ü", "Ue")
      strRet = strRet.Replace("ä", "ae")
      strRet = strRet.Replace("ö", "oe")
      strRet = strRet.Replace("ü", "ue")
      strRet = strRet.Replace("ß", "ss")
      strRet = strRet.Replace(",", "_")
      strRet = strRet.Replace(" ", "_")
      strRet = strRet.Replace("(", "")
      strRet = strRet.Replace(")", "")
      strRet = strRet.Replace("__", "_")
      strRet = strRet.Replace("__", "_")
      strRet = strRet.Replace("__", "_")
      strRet = strRet.Replace("__", "_")
      If strRet.StartsWith("_") Then strRet = strRet.Substring(1)
      ' Example with the default length 10: "Anzahl Tiere" becomes "Anzahl_Tiere". At index 1 it
      ' is cut to "Anzahl_Tie", and at index 2 it becomes "Anzahl_T" plus "_2".
      If ShapeFieldNameIndex > 1 Then
        If strRet.Length > ShapeFieldNameLength - 2 Then
          Return strRet.Substring(0, ShapeFieldNameLength - 2) & "_" & ShapeFieldNameIndex
        Else
          Return strRet & "_" & ShapeFieldNameIndex
        End If
      Else
        If strRet.Length > ShapeFieldNameLength Then
          Return strRet.Substring(0, ShapeFieldNameLength)
        Else
          Return strRet
        End If
      End If
    End Get
  End Property

  ''' <summary>
  ''' Returns Nothing when the cleaned name is blank. AdditionName is appended after cleaning and
  ''' truncation, so it is neither cleaned nor counted against DataColumnFieldNameLength.
  ''' </summary>
  ReadOnly Property DataTableColumn(Optional ByVal AdditionName As String = "", Optional ByVal nDataColumnFieldType As Type = Nothing) As DataColumn
    Get
      If Me.DataColumnFieldName.Trim = "" Then Return Nothing

      Dim strName As String = Me.DataColumnFieldName
      If AdditionName.Trim <> "" Then strName &= AdditionName.Trim
      ' Passing a type overrides the one derived from FieldDataType, for example to hold a value
      ' as String.
      If nDataColumnFieldType Is Nothing Then nDataColumnFieldType = Me.DataColumnFieldType
      Return New DataColumn(strName, nDataColumnFieldType)
    End Get
  End Property

  ''' <summary>
  ''' Builds the field through clsFunctions.GetShapeField, using the cleaned shape name plus the
  ''' trimmed AdditionName. Like the DataColumn variant, the suffix can push the name past
  ''' ShapeFieldNameLength.
  ''' </summary>
  ReadOnly Property ShapeField(Optional ByVal AdditionName As String = "", Optional ByVal nShapeFieldType As NORNERIO.Standard.GIS.clsFunctions.eShapeFieldType = Nothing) As Field
    Get
      Dim lngLength As Byte = 0
      Dim strNeu As String

      If Me.ShapeFieldName.Trim = "" Then Return Nothing

      If _GIS Is Nothing Then _GIS = New NORNERIO.Standard.GIS.clsFunctions

      ' An enum compared with Nothing tests for its zero value. The eShapeFieldType member with
      ' value zero, if any, is therefore treated as not given and replaced by ShapeFieldType.
      If nShapeFieldType = Nothing Then
        nShapeFieldType = Me.ShapeFieldType
      End If

      strNeu = Me.ShapeFieldName
      If AdditionName.Trim <> "" Then strNeu &= AdditionName.Trim

      ' Only Guid fields pass an explicit length of 40. All other fields pass 0 and leave the
      ' length to GetShapeField.
      If Me.FieldDataType = eFieldDataType.tGuid Then
        lngLength = 40
      End If

      Return _GIS.GetShapeField(strNeu, nShapeFieldType, lngLength, 0)
    End Get
  End Property

  ''' <summary>
  ''' Writes fourteen parts in a fixed order: four names, the shape, Excel and DataColumn
  ''' length/index pairs, the two enums as numbers, then the two flags as 1 or 0. Pipes inside names
  ''' become "&lt;&amp;H7C&gt;" so they cannot split a part. Key is not written; it is rebuilt on
  ''' reading.
  ''' </summary>
  Function ToText() As String
    Dim oRet As New System.Text.StringBuilder

    With Me
      oRet.Append(.FieldName.Replace("|", "<&H7C>") & "|")
      oRet.Append(.FieldCaption.Replace("|", "<&H7C>") & "|")
      oRet.Append(.InitShapeFieldName.Replace("|", "<&H7C>") & "|")
      oRet.Append(.UserShapeFieldName.Replace("|", "<&H7C>") & "|")
      oRet.Append(.ShapeFieldNameLength.ToString & "|")
      oRet.Append(.ShapeFieldNameIndex.ToString & "|")
      oRet.Append(.ExcelFieldNameLength.ToString & "|")
      oRet.Append(.ExcelFieldNameIndex.ToString & "|")
      oRet.Append(.DataColumnFieldNameLength.ToString & "|")
      oRet.Append(.DataColumnFieldNameIndex.ToString & "|")
      oRet.Append(CInt(.FieldDataType).ToString & "|")
      oRet.Append(CInt(.DataSourceType).ToString & "|")
      oRet.Append(IIf(.IsStandardField, "1", "0") & "|")
      oRet.Append(IIf(.IsVisible, "1", "0"))
    End With

    Return oRet.ToString
  End Function


  ''' <summary>
  ''' Reads the layout written by ToText, by part position. Blank text or fewer than fourteen parts
  ''' leaves every default in place, including an empty Key. Parts beyond fourteen are ignored.
  ''' </summary>
  Sub New(ByVal Text As String)
    Dim Buffer() As String
    Dim strBuffer As String = ""

    If Text.Trim = "" Then Return

    Buffer = Text.Split(New Char() {"|"c})
    If Buffer.Length < 14 Then Return

    strBuffer = Buffer(0).Replace("<&H7C>", "|")
    ' Assigned to the backing field so Key is built once below rather than in each setter.
    _FieldName = strBuffer

    strBuffer = Buffer(2).Replace("<&H7C>", "|")
    InitShapeFieldName = strBuffer

    strBuffer = Buffer(4)
    ' A non-numeric part keeps the property's default instead of raising a conversion error.
    If clsGlobalFunctions.IsNumber(strBuffer.Trim) Then
      ShapeFieldNameLength = CInt(strBuffer)
    End If

    strBuffer = Buffer(6)
    If clsGlobalFunctions.IsNumber(strBuffer.Trim) Then
      ExcelFieldNameLength = CInt(strBuffer)
    End If

    strBuffer = Buffer(8)
    If clsGlobalFunctions.IsNumber(strBuffer.Trim) Then
      DataColumnFieldNameLength = CInt(strBuffer)
    End If

    strBuffer = Buffer(10)
    If clsGlobalFunctions.IsNumber(strBuffer.Trim) Then
      FieldDataType = CType(CInt(strBuffer), eFieldDataType)
    End If

    strBuffer = Buffer(12)
    If clsGlobalFunctions.IsNumber(strBuffer.Trim) Then
      ' ToText writes 1 or 0 here, and CBool turns "1" into True and "0" into False.
      IsStandardField = CBool(strBuffer)
    End If

    strBuffer = Buffer(13)
    If clsGlobalFunctions.IsNumber(strBuffer.Trim) Then
      IsVisible = CBool(strBuffer)
    End If

    strBuffer = Buffer(11)
    If clsGlobalFunctions.IsNumber(strBuffer.Trim) Then
      _DataSourceType = CType(CInt(strBuffer), eDataSourceType)
    End If

    strBuffer = Buffer(1).Replace("<&H7C>", "|")
    FieldCaption = strBuffer

    ' Must come after both _DataSourceType and _FieldName are read, because neither is set through
    ' its property.
    _Key = _DataSourceType & "_" & _FieldName

    strBuffer = Buffer(3).Replace("<&H7C>", "|")
    UserShapeFieldName = strBuffer

    strBuffer = Buffer(5)
    If clsGlobalFunctions.IsNumber(strBuffer.Trim) Then
      ShapeFieldNameIndex = CInt(strBuffer)
    End If

    strBuffer = Buffer(7)
    If clsGlobalFunctions.IsNumber(strBuffer.Trim) Then
      ExcelFieldNameIndex = CInt(strBuffer)
    End If

    strBuffer = Buffer(9)
    If clsGlobalFunctions.IsNumber(strBuffer.Trim) Then
      DataColumnFieldNameIndex = CInt(strBuffer)
    End If

  End Sub

  ''' <summary>
  ''' FieldCaption falls back to FieldName when blank. UserShapeFieldName stays empty and all three
  ''' indices stay at 1.
  ''' </summary>
  Sub New(ByVal FieldName As String, ByVal InitShapeFieldName As String, ByVal FieldDataType As eFieldDataType, ByVal IsStandardField As Boolean, ByVal IsVisible As Boolean, ByVal oDataSourceType As eDataSourceType, Optional ByVal FieldCaption As String = "", Optional ShapeFieldNameLength As Integer = 10, Optional ExcelFieldNameLength As Integer = 64, Optional DataColumnFieldNameLength As Integer = 64)
    _FieldName = FieldName
    Me.InitShapeFieldName = InitShapeFieldName
    Me.ShapeFieldNameLength = ShapeFieldNameLength
    Me.ExcelFieldNameLength = ExcelFieldNameLength
    Me.DataColumnFieldNameLength = DataColumnFieldNameLength
    Me.FieldDataType = FieldDataType
    Me.IsStandardField = IsStandardField
    Me.IsVisible = IsVisible
    _DataSourceType = oDataSourceType
    Me.FieldCaption = _FieldName
    If FieldCaption.Trim <> "" Then Me.FieldCaption = FieldCaption
    ' Built once here because the backing fields were set directly, bypassing the setters that
    ' usually keep Key current.
    _Key = _DataSourceType & "_" & _FieldName
  End Sub
End Class
