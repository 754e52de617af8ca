' Reads and writes the species-level data of the partial class for the species held in _ID_Art:
' images, region mappings, phenogram periods, typed detail values and the Secundum choice list.
' Every query is built as SQL text and run through Application.NetObjects.Access on
' DataBase.Connection. Each *_Store method first requires a nonzero _ID_Art and a passing
' Arten_CanEdit check. It then counts rows with the given key to choose its *_Insert or *_Update
' method. Inserted rows get Flag_Sync=0 and Flag_Deleted=0, and updates set Flag_Sync back to 0.
' The read methods return only rows whose Flag_Deleted is 0 or NULL, except a phenogram entry
' fetched by its ID.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables
Imports System.Drawing
Imports System.Data
Imports System.Linq

Partial Public Class clsReferenzEditor
#Region "Members"

#End Region

#Region "Arten"

  ''' <summary>
  ''' ID_Bundesland, ID_ImageType and _ID_Art are concatenated into the SQL text as numbers, and the
  ''' rows come back in ID_ArtenImage order.
  ''' </summary>
  Public Function Arten_GetImageData(ByVal ID_Bundesland As Integer, ByVal ID_ImageType As Integer) As DataSet
    Dim s As New StringBuilder
    s.Append("SELECT * FROM tblArtenImages ")
    s.Append("WHERE ID_Bundesland=" & ID_Bundesland & " AND ID_ImageType=" & ID_ImageType & " AND ID_Art=" & _ID_Art & " AND (Flag_Deleted=0 OR Flag_Deleted IS NULL) ORDER by ID_ArtenImage")

    Dim ds As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, s.ToString)
    Return ds
  End Function

  ''' <summary>
  ''' Lists every region of the given Bundesland and image type, whether or not the current species
  ''' is mapped to it. For an unmapped region, ID_Mapping, Bezeichnung and Flag_Sync come back NULL.
  ''' </summary>
  Public Function Arten_GetRegionData(ByVal ID_Bundesland As Enums.eBundeslaender, ByVal ID_ImageType As clsEnums.eReferenzArtImageType, Optional ByVal IsWithPaintData As Boolean = False) As DataSet
    Dim s As New StringBuilder
    s.Append("SELECT A.ID_Mapping,tblArtenRegion.ID_ArtenRegion, tblArtenRegion.ArtenRegion, ")
    s.Append("tblArtenRegionTyp.Bezeichnung, A.Flag_Sync")
    ' Geometry and MapColor columns exist in the result only when IsWithPaintData is True, so code
    ' reading them needs that flag.
    If IsWithPaintData Then
      s.Append(",tblArtenRegion.Geometry,tblArtenRegionTyp.MapColor")
    End If
    s.Append(" FROM tblArtenRegion ")
    s.Append("LEFT OUTER JOIN ")
    ' The species and deletion filter sits inside the derived table A and not in the outer WHERE.
    ' Moving it outward would drop regions without a mapping, which the outer join is there to
    ' keep.
    s.Append("(SELECT * FROM tblArtenRegionMapping WHERE ID_Art=" & _ID_Art & " AND (Flag_Deleted=0 OR Flag_Deleted IS NULL)) A ")
    s.Append("ON tblArtenRegion.ID_ArtenRegion = A.ID_ArtenRegion ")
    ' The type table joins on the mapping's ID_ArtenRegionTyp, so a region without a mapping also
    ' has no type.
    s.Append("LEFT OUTER JOIN tblArtenRegionTyp ON A.ID_ArtenRegionTyp = tblArtenRegionTyp.ID_ArtenRegionTyp ")
    s.Append("WHERE tblArtenRegion.Bundesland=" & CInt(ID_Bundesland) & " AND tblArtenRegion.ID_ImageType=" & CInt(ID_ImageType))
    s.Append(" ORDER BY ArtenRegion")

    Dim ds As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, s.ToString)
    Return ds
  End Function

  ''' <summary>
  ''' ID_Phaenogramm 0 returns all non-deleted entries of the current species. Any other value
  ''' returns that one row, without a species or deletion filter. The two *_Text columns start as
  ''' empty literals so the loop below has columns to fill.
  ''' </summary>
  Public Function Arten_GetPhaenogrammData(ByVal ID_Phaenogramm As Integer) As DataSet
    Dim sb As New StringBuilder
    sb.Append("SELECT ID_Phaenogramm,Phaenogrammtyp,Zeitraum_Beginn,Zeitraum_Ende,tblArtenPhaenogramm.ID_Phaenogrammtyp,ID_Sort,")
    sb.Append("'' AS Zeitraum_Beginn_Text,'' AS Zeitraum_Ende_Text,Flag_Hauptzeit,Flag_Unsicher,Bemerkung,tblArtenPhaenogramm.Flag_Sync ")
    sb.Append("FROM tblArtenPhaenogramm ")
    sb.Append("INNER JOIN tblArtenPhaenogrammTyp ON tblArtenPhaenogramm.ID_Phaenogrammtyp = tblArtenPhaenogrammTyp.ID_Phaenogrammtyp ")
    If ID_Phaenogramm = 0 Then
      sb.Append("WHERE ID_Art=" & _ID_Art & " AND (tblArtenPhaenogramm.Flag_Deleted=0 OR tblArtenPhaenogramm.Flag_Deleted IS NULL) ")
      ' Within one ID_Sort, main periods (Flag_Hauptzeit DESC) come first, then earlier starts. At
      ' equal start the later end comes first, so the longer period leads.
      sb.Append("ORDER BY ID_Sort,Flag_Hauptzeit DESC,Zeitraum_Beginn,Zeitraum_Ende DESC")
    Else
      sb.Append("WHERE ID_Phaenogramm=" & ID_Phaenogramm)
    End If

    Dim ds As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, sb.ToString)

    ' A NULL period value is turned into 0 before conversion. The text shown is whatever
    ' GetPhaenogrammZeitraumText returns for that number.
    For Each dr As DataRow In ds.Tables(0).Rows
      dr("Zeitraum_Beginn_Text") = Me.Application.NetObjects.Functions.GetPhaenogrammZeitraumText(CInt(NZ(dr("Zeitraum_Beginn"), 0)))
      dr("Zeitraum_Ende_Text") = Me.Application.NetObjects.Functions.GetPhaenogrammZeitraumText(CInt(NZ(dr("Zeitraum_Ende"), 0)))
    Next

    Return ds
  End Function

  Public Function Arten_SendPhaenogramm() As Boolean
    ' Passes the fixed image type 2 and, in the Bundesland position, 20016: the same value
    ' Arten_Image_Store sets for image types 1 and below.
    Return Me.Referenz.DoSendDataArtenImage(_ID_Art, 2, 20016)
  End Function

  Public Function Arten_GetPhaenogramm() As System.Drawing.Image
    Return Me.Referenz.GetPhaenogramm(_ID_Art)
  End Function

  Public Function Arten_SendRegionMap(ByVal ID_Bundesland As Enums.eBundeslaender, ByVal ID_ImageType As clsEnums.eReferenzArtImageType) As Boolean
    Return Me.Referenz.DoSendDataArtenImage(_ID_Art, ID_ImageType, ID_Bundesland)
  End Function

  Public Function Arten_GetRegionMap(ByVal ID_Bundesland As Enums.eBundeslaender, ByVal ID_ImageType As clsEnums.eReferenzArtImageType) As System.Drawing.Image
    Return Me.Referenz.GetRegionMap(_ID_Art, ID_Bundesland, ID_ImageType)
  End Function

  ''' <summary>
  ''' Shorthand for the whole non-deleted phenogram list of the current species.
  ''' </summary>
  Public Function Arten_GetPhaenogrammData() As DataSet
    Return Me.Arten_GetPhaenogrammData(0)
  End Function

''' <summary>
''' Both period values must map to a non-empty text from GetPhaenogrammZeitraumText, or nothing is
''' written and False is returned. ID_PhaenogrammTyp is used only on insert; the update path keeps
''' the stored type.
''' </summary>
Public Function Arten_Phaenogramm_Store(ByVal ID_Phaenogramm As Integer,ByVal ID_PhaenogrammTyp As Integer, ByVal Zeitraum_Beginn As Integer, ByVal Zeitraum_Ende As Integer, ByVal IsHauptzeit As Boolean, ByVal IsUnsicher As Boolean, ByVal Bemerkung As String) As Boolean
    If _ID_Art = 0 Then Return False
    If Me.Arten_CanEdit(Me.Arten_ArtenNode(), False) = False Then Return False
    If Me.Application.NetObjects.Functions.GetPhaenogrammZeitraumText(Zeitraum_Beginn) = "" Then Return False
    If Me.Application.NetObjects.Functions.GetPhaenogrammZeitraumText(Zeitraum_Ende) = "" Then Return False


    ' An ID of 0, or any ID not present in the table, takes the insert path. There a 0 becomes a
    ' fresh negative key.
    If Me.Application.NetObjects.Access.DCount(Me.DataBase.Connection, "*", "tblArtenPhaenogramm", "ID_Phaenogramm=" & ID_Phaenogramm) = 0 Then
    Return Me.Arten_Phaenogramm_Store_Insert(ID_Phaenogramm, ID_PhaenogrammTyp, Zeitraum_Beginn, Zeitraum_Ende, IsHauptzeit, IsUnsicher, Bemerkung)
    Else
    Return Me.Arten_Phaenogramm_Store_Update(ID_Phaenogramm, Zeitraum_Beginn, Zeitraum_Ende, IsHauptzeit, IsUnsicher, Bemerkung)
    End If

  End Function

  ''' <summary>
  ''' For a new key, 0 becomes the table's smallest ID_Mapping minus one: with a minimum of -7 the
  ''' row gets -8. If that result or the passed ID is above -1, it is forced to -1; a minimum of 3
  ''' gives 2, which becomes -1. A negative ID other than 0 is inserted unchanged.
  ''' </summary>
  Public Function Arten_Region_Store_Insert(ByVal ID_Mapping As Integer, ByVal ID_ArtenRegion As Integer, ByVal ID_ArtenRegionTyp As Integer) As Boolean
    Dim sb As New StringBuilder

    If ID_Mapping = 0 Then
      ID_Mapping = Me.Application.NetObjects.Access.DMin(Me.DataBase.Connection, "ID_Mapping", "tblArtenRegionMapping") - 1
    End If
    If ID_Mapping > -1 Then ID_Mapping = -1

    sb.Append("INSERT INTO tblArtenRegionMapping (ID_Mapping,ID_ArtenRegion,ID_Art,ID_ArtenRegionTyp,")
    sb.Append("Flag_Sync,Flag_Deleted) VALUES (")
    sb.Append(ID_Mapping & "," & ID_ArtenRegion & "," & _ID_Art & "," & ID_ArtenRegionTyp & ",")
    sb.Append("0,0)")

    ' Success means the statement reported at least one affected row. Zero affected rows gives
    ' False.
    If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sb.ToString) > 0 Then Return True

    Return False
  End Function

  ''' <summary>
  ''' Only the region type is changed, and Flag_Sync is reset to 0, the value new rows also get.
  ''' </summary>
  Public Function Arten_Region_Store_Update(ByVal ID_Mapping As Integer, ByVal ID_ArtenRegionTyp As Integer) As Boolean
    Dim sb As New StringBuilder

    sb.Append("UPDATE tblArtenRegionMapping SET ")
    sb.Append("ID_ArtenRegionTyp=" & ID_ArtenRegionTyp & ",Flag_Sync=0 ")
    sb.Append("WHERE ID_Mapping=" & ID_Mapping)

    If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sb.ToString) > 0 Then Return True

    Return False
  End Function

  ''' <summary>
  ''' ID_Mapping decides the path: an existing mapping only gets its type changed, and
  ''' ID_ArtenRegion matters only on insert.
  ''' </summary>
  Public Function Arten_Region_Store(ByVal ID_Mapping As Integer, ByVal ID_ArtenRegion As Integer, ByVal ID_ArtenRegionTyp As Integer) As Boolean
    If _ID_Art = 0 Then Return False
    If Me.Arten_CanEdit(Me.Arten_ArtenNode(), False) = False Then Return False

    If Me.Application.NetObjects.Access.DCount(Me.DataBase.Connection, "*", "tblArtenRegionMapping", "ID_Mapping=" & ID_Mapping) = 0 Then
      Return Me.Arten_Region_Store_Insert(ID_Mapping, ID_ArtenRegion, ID_ArtenRegionTyp)
    Else
      Return Me.Arten_Region_Store_Update(ID_Mapping, ID_ArtenRegionTyp)
    End If
  End Function

  ''' <summary>
  ''' For image types above 1, a negative ID is replaced by the ID of an existing row for the same
  ''' species, type and Bundesland, so that combination is updated instead of getting a second row.
  ''' For types 1 and below, ID_Bundesland is always stored as 20016 and the ID is used as given.
  ''' </summary>
  Public Function Arten_Image_Store(ByVal ID_ArtenImage As Integer, ByVal ID_ImageType As Integer, ByVal ID_Bundesland As Integer, ByVal FileName As String, ByVal Copyright As String, ByVal Bemerkungen As String) As Boolean
    If _ID_Art = 0 Then Return False
    If Me.Arten_CanEdit(Me.Arten_ArtenNode(), False) = False Then Return False

    If ID_ImageType > 1 Then
      If ID_ArtenImage < 0 Then
        ' The lookup does not filter on Flag_Deleted. NZ turns "no match" into 0, which leaves the
        ' passed ID unchanged.
        Dim ID As Integer = NZ(Me.Application.NetObjects.Access.DLookup(Me.DataBase.Connection, "ID_ArtenImage", "tblArtenImages", "ID_Art=" & _ID_Art & " AND ID_ImageType=" & ID_ImageType & " AND ID_Bundesland=" & ID_Bundesland), 0)
        If ID <> 0 Then
          ID_ArtenImage = ID
        End If
      End If
    Else
      ID_Bundesland = 20016
    End If

    If Me.Application.NetObjects.Access.DCount(Me.DataBase.Connection, "*", "tblArtenImages", "ID_ArtenImage=" & ID_ArtenImage) = 0 Then
      Return Me.Arten_Image_Store_Insert(ID_ArtenImage, ID_ImageType, ID_Bundesland, FileName, Copyright, Bemerkungen)
    Else
      Return Me.Arten_Image_Store_Update(ID_ArtenImage, ID_ImageType, ID_Bundesland, FileName, Copyright, Bemerkungen)
    End If
  End Function

  ''' <summary>
  ''' Uses the same key scheme as Arten_Region_Store_Insert: 0 becomes the current minimum minus
  ''' one, capped at -1. Text values have single quotes doubled so they stay inside their SQL
  ''' literals.
  ''' </summary>
  Public Function Arten_Image_Store_Insert(ByVal ID_ArtenImage As Integer, ByVal ID_ImageType As Integer, ByVal ID_Bundesland As Integer, ByVal FileName As String, ByVal Copyright As String, ByVal Bemerkungen As String) As Boolean
    Dim sb As New StringBuilder

    If ID_ArtenImage = 0 Then
      ID_ArtenImage = Me.Application.NetObjects.Access.DMin(Me.DataBase.Connection, "ID_ArtenImage", "tblArtenImages") - 1
    End If
    If ID_ArtenImage > -1 Then ID_ArtenImage = -1

    sb.Append("INSERT INTO tblArtenImages (ID_ArtenImage,ID_ImageType,ID_Art,ID_Bundesland,FileName,Copyright,Bemerkungen,")
    sb.Append("Flag_Sync,Flag_Deleted) VALUES (")
    sb.Append(ID_ArtenImage & "," & ID_ImageType & "," & _ID_Art & "," & ID_Bundesland & ",'" & FileName.Replace("'", "''") & "',")
    sb.Append("'" & Copyright.Replace("'", "''") & "','" & Bemerkungen.Replace("'", "''") & "',")
    sb.Append("0,0)")

    If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sb.ToString) > 0 Then Return True

    Return False
  End Function

  Public Function Arten_Image_Store_Update(ByVal ID_ArtenImage As Integer, ByVal ID_ImageType As Integer, ByVal ID_Bundesland As Integer, ByVal FileName As String, ByVal Copyright As String, ByVal Bemerkungen As String) As Boolean
    Dim sb As New StringBuilder

    sb.Append("UPDATE tblArtenImages SET ")
    If FileName.Trim <> "" Then
      sb.Append("FileName='" & FileName.Replace("'", "''") & "',")
    End If
    sb.Append("Copyright='" & Copyright.Replace("'", "''") & "',")
    sb.Append("Bemerkungen='" & Bemerkungen.Replace("'", "''") & "',Flag_Sync=0 ")
    sb.Append("WHERE ID_ArtenImage=" & ID_ArtenImage)

    If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sb.ToString) > 0 Then Return True

    Return False
  End Function

  ''' <summary>
  ''' The field definition comes from Arten_GetDetailField(ID_Referenz). A missing definition or an
  ''' ID_ValueTyp of 0 rejects the value. Fields without Flag_MultiValue keep one row per species,
  ''' Referenz and Bundesland. Multi-value fields skip the reuse and duplicate checks and go
  ''' straight to the insert/update choice.
  ''' </summary>
  Public Function Arten_Detail_Store(ByVal ID_ArtenDetails As Integer, ByVal ID_Referenz As Integer, ByVal ID_Bundesland As Integer, ByVal Wert As String) As Boolean
    If _ID_Art = 0 Then Return False
    If Me.Arten_CanEdit(Me.Arten_ArtenNode(), False) = False Then Return False

    Dim dr As DataRow = Me.Arten_GetDetailField(ID_Referenz)
    If dr Is Nothing Then Return False
    If NZ(dr("ID_ValueTyp"), 0) = 0 Then Return False

    If CBool(NZ(dr("Flag_MultiValue"), 0)) = False Then
      ' When a row already exists for this species, Referenz and Bundesland, its ID replaces the
      ' passed one, so the existing row is updated instead of a new one being added.
      Dim ID As Integer = NZ(Me.Application.NetObjects.Access.DLookup(Me.DataBase.Connection, "ID_ArtenDetails", "tblArtenDetails", "ID_Referenz = " & ID_Referenz & " AND ID_Bundesland = " & ID_Bundesland & " AND ID_Art=" & _ID_Art), 0)
      If ID <> 0 Then
        ID_ArtenDetails = ID
      End If

      ' Arten_Detail_Exists excludes the row being stored. If another matching non-deleted row
      ' exists, nothing is written but True is still returned.
      If Me.Arten_Detail_Exists(ID_ArtenDetails, ID_Referenz, ID_Bundesland, NZ(dr("ID_ValueTyp"), 0), Wert) Then
        Return True
      End If
    End If

    If Me.Application.NetObjects.Access.DCount(Me.DataBase.Connection, "*", "tblArtenDetails", "ID_ArtenDetails=" & ID_ArtenDetails) = 0 Then
      Return Me.Arten_Detail_Store_Insert(ID_ArtenDetails, ID_Referenz, ID_Bundesland, NZ(dr("ID_ValueTyp"), 0), Wert)
    Else
      Return Me.Arten_Detail_Store_Update(ID_ArtenDetails, ID_Referenz, ID_Bundesland, NZ(dr("ID_ValueTyp"), 0), Wert)
    End If
  End Function

  ''' <summary>
  ''' A reference value is valid only if it appears as ID_ArtenDetailReferenz in the allowed-values
  ''' table for that Bundesland and Referenz. No match gives False.
  ''' </summary>
  Private Function Arten_IsReferenzValueValid(ByVal ID_Referenz As Integer, ByVal ID_Bundesland As Integer, ByVal ID_ArtenDetailReferenz As Integer) As Boolean
    Dim dr() As DataRow = Me.Arten_GetDetailReferenzValuesDataTable(ID_Bundesland, ID_Referenz).Select("ID_ArtenDetailReferenz=" & ID_ArtenDetailReferenz)
    If dr.Length = 0 Then Return False
    Return True
  End Function

  ''' <summary>
  ''' For value types 1–4, any other non-deleted row with the same species, Bundesland and Referenz
  ''' counts as existing, whatever its value. For type 5, only a row with the same Wert_Long counts.
  ''' Any other type returns False.
  ''' </summary>
  Private Function Arten_Detail_Exists(ByVal ID_ArtenDetailsExclude As Integer, ByVal ID_Referenz As Integer, ByVal ID_Bundesland As Integer, ByVal ID_ValueTyp As Integer, ByVal Wert As String) As Boolean
    Select Case ID_ValueTyp
      Case 1, 2, 3, 4 'Bit, Long, String, Memo
        If Me.Application.NetObjects.Access.DCount(Me.DataBase.Connection, "*", "tblArtenDetails", "ID_Art=" & _ID_Art & " AND ID_Bundesland=" & ID_Bundesland & " AND ID_Referenz=" & ID_Referenz & " AND (Flag_Deleted IS NULL OR Flag_Deleted=0) AND ID_ArtenDetails <> " & ID_ArtenDetailsExclude) > 0 Then
          Return True
        End If
      Case 5 'Referenz
        ' Wert is concatenated into the criteria as a number, so non-numeric text returns False
        ' before any query runs.
        If IsNumber(Wert) = False Then Return False
        If Me.Application.NetObjects.Access.DCount(Me.DataBase.Connection, "*", "tblArtenDetails", "ID_Art=" & _ID_Art & " AND ID_Bundesland=" & ID_Bundesland & " AND ID_Referenz=" & ID_Referenz & " AND Wert_Long=" & Wert & " AND (Flag_Deleted IS NULL OR Flag_Deleted=0) AND ID_ArtenDetails <> " & ID_ArtenDetailsExclude) > 0 Then
          Return True
        End If
    End Select

    Return False
  End Function

  ''' <summary>
  ''' Uses the same negative-key scheme as the other inserts. FormatBoolean receives the connection,
  ''' so the two flags are written in the literal form that connection takes.
  ''' </summary>
  Public Function Arten_Phaenogramm_Store_Insert(ByVal ID_Phaenogramm As Integer, ByVal ID_PhaenogrammTyp As Integer, ByVal Zeitraum_Beginn As Integer, ByVal Zeitraum_Ende As Integer, ByVal IsHauptzeit As Boolean, ByVal IsUnsicher As Boolean, ByVal Bemerkung As String) As Boolean
    Dim sb As New StringBuilder

    If ID_Phaenogramm = 0 Then
      ID_Phaenogramm = Me.Application.NetObjects.Access.DMin(Me.DataBase.Connection, "ID_Phaenogramm", "tblArtenPhaenogramm") - 1
    End If
    If ID_Phaenogramm > -1 Then ID_Phaenogramm = -1

    sb.Append("INSERT INTO tblArtenPhaenogramm (ID_Phaenogramm,ID_Art,ID_PhaenogrammTyp,Zeitraum_Beginn,Zeitraum_Ende,Flag_Hauptzeit,")
    sb.Append("Flag_Unsicher,Bemerkung,Flag_Sync,Flag_Deleted) VALUES (")
    sb.Append(ID_Phaenogramm & "," & _ID_Art & "," & ID_PhaenogrammTyp & "," & Zeitraum_Beginn & "," & Zeitraum_Ende & ",")
    sb.Append(NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(IsHauptzeit, Me.DataBase.Connection) & "," & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(IsUnsicher, Me.DataBase.Connection) & ",'" & Bemerkung.Replace("'", "''") & "',")
    sb.Append("0,0)")

    If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sb.ToString) > 0 Then Return True

    Return False
  End Function

  ''' <summary>
  ''' ID_Art is rewritten to the current species. An entry loaded by ID from another species
  ''' therefore moves to this one, and its phenogram type stays unchanged.
  ''' </summary>
  Public Function Arten_Phaenogramm_Store_Update(ByVal ID_Phaenogramm As Integer, ByVal Zeitraum_Beginn As Integer, ByVal Zeitraum_Ende As Integer, ByVal IsHauptzeit As Boolean, ByVal IsUnsicher As Boolean, ByVal Bemerkung As String) As Boolean
    Dim sb As New StringBuilder

    sb.Append("UPDATE tblArtenPhaenogramm SET ")
    sb.Append("ID_Art=" & _ID_Art & ",Zeitraum_Beginn=" & Zeitraum_Beginn & ",")
    sb.Append("Zeitraum_Ende=" & Zeitraum_Ende & ",Flag_Hauptzeit=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(IsHauptzeit, Me.DataBase.Connection) & ",")
    sb.Append("Flag_Unsicher=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatBoolean(IsUnsicher, Me.DataBase.Connection) & ",Bemerkung='" & Bemerkung.Replace("'", "''") & "',Flag_Sync=0 ")
    sb.Append("WHERE ID_Phaenogramm=" & ID_Phaenogramm)

    If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sb.ToString) > 0 Then Return True

    Return False
  End Function

  ''' <summary>
  ''' The value column follows ID_ValueTyp: 1 Wert_Bit, 2 and 5 Wert_Long, 3 Wert_String, 4
  ''' Wert_Memo. The column name and the value below must stay in the same order. New rows are
  ''' written with Flag_Visible=1.
  ''' </summary>
  Private Function Arten_Detail_Store_Insert(ByVal ID_ArtenDetails As Integer, ByVal ID_Referenz As Integer, ByVal ID_Bundesland As Integer, ByVal ID_ValueTyp As Integer, ByVal Wert As String) As Boolean
    Dim sb As New StringBuilder

    If ID_ArtenDetails = 0 Then
      ID_ArtenDetails = Me.Application.NetObjects.Access.DMin(Me.DataBase.Connection, "ID_ArtenDetails", "tblArtenDetails") - 1
    End If
    If ID_ArtenDetails > -1 Then ID_ArtenDetails = -1

    sb.Append("INSERT INTO tblArtenDetails (ID_ArtenDetails,ID_Art,ID_Bundesland,ID_Referenz,Flag_Visible,Flag_Sync,Flag_Deleted,")

    Select Case ID_ValueTyp
      Case 1
        sb.Append("Wert_Bit")
      Case 2
        sb.Append("Wert_Long")
      Case 3
        sb.Append("Wert_String")
      Case 4
        sb.Append("Wert_Memo")
      Case 5
        sb.Append("Wert_Long")
    End Select

    sb.Append(") VALUES (")
    sb.Append(ID_ArtenDetails & "," & _ID_Art & "," & ID_Bundesland & "," & ID_Referenz & ",1,0,0,")

    Select Case ID_ValueTyp
      Case 1 'Bit
        ' Only the exact texts listed store 1. Any other text, including an empty one, stores 0.
        Select Case Wert
          Case "1", "true", "ja", "on"
            sb.Append("1")
          Case Else
            sb.Append("0")
        End Select
      Case 2 'Long
        ' Non-numeric text for a Long field aborts before the insert and returns False.
        If IsNumber(Wert) Then
          sb.Append(CInt(Wert))
        Else
          Return False
        End If
      Case 3 'String
        ' Text is cut to 255 characters before quotes are doubled. A 300-character value stores
        ' its first 255 characters, even though the doubled literal may be longer.
        If Wert.Length > 255 Then Wert = Wert.Substring(0, 255)
        sb.Append("'" & Wert.Replace("'", "''") & "'")
      Case 4 'Memo
        sb.Append("'" & Wert.Replace("'", "''") & "'")
      Case 5 'Referenz
        ' A reference value must be numeric and listed by Arten_IsReferenzValueValid. Otherwise
        ' nothing is inserted and False is returned.
        If IsNumber(Wert) Then
          If Me.Arten_IsReferenzValueValid(ID_Referenz, ID_Bundesland, CInt(Wert)) Then
            sb.Append(CInt(Wert))
          Else
            Return False
          End If
        Else
          Return False
        End If
    End Select

    sb.Append(")")

    If Me.Application.NetObjects.Access.Execute(Me.DataBase.Connection, sb.ToString) > 0 Then Return True

    Return False
  End Function

  ''' <summary>
  ''' Returns the non-deleted Secundum entries sorted by name, plus a placeholder row with ID 0.
  ''' Rows.Add puts the placeholder after the sorted rows.
  ''' </summary>
  Public Function Arten_GetSecundumData() As System.Data.DataTable
    Dim sb As New StringBuilder
    ' ID_Secundum > 0 excludes stored rows with ID 0 or below, so the added placeholder is the
    ' only row with ID 0.
    sb.Append("SELECT ID_Secundum,Secundum FROM tblArtenSecundum WHERE ID_Secundum > 0 AND (Flag_Deleted=0 OR Flag_Deleted IS NULL) ORDER BY Secundum")
    Dim ds As DataSet = Me.Application.NetObjects.Access.GetDataSet(Me.DataBase.Connection, sb.ToString, , , , False)
    Dim dt As DataTable = ds.Tables(0)

    ' The placeholder exists only in the returned DataTable and is never written to
    ' tblArtenSecundum.
    Dim dr As DataRow = dt.NewRow
    With dr
      .Item("ID_Secundum") = 0
      .Item("Secundum") = "- keine Auswahl -"
    End With
    dt.Rows.Add(dr)

    Return dt
  End Function

#End Region

End Class
