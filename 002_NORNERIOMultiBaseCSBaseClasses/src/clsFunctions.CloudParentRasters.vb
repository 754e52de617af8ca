' Helpers on the shared clsFunctions class for cloud sync bookkeeping, location and species
' hierarchies, and grid raster values. The last work date per portal, survey and user is kept as
' one text list in a parameter, read with GetParameter and written back with SetParameter. The
' reset methods use the lazily created _Acc accessor to clear service timestamps, so records count
' as not yet transferred while locked items keep theirs. The lookup methods climb parent chains,
' one for locations with a single joined query and one for species with a query per level.
' CheckDatasetRasters fills missing grid columns of a loaded dataset from its coordinates through
' clsFundpunkt.
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Forms
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.RessourcenFiles
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions
Imports System.Text.RegularExpressions
Imports System.Web.HttpUtility
Imports NORNERIO.Standard.PropertyGrid
Imports DevExpress.XtraRichEdit.Model
Imports GMap.NET.Projections
Imports DevExpress.XtraPdfViewer.Commands

Partial Public Class clsFunctions

  ''' <summary>
  ''' Keeps one entry per portal, survey and user in a "||"-joined list of the form key::ticks and
  ''' replaces this caller's entry. Example: stored "1.2.ANNA::100||3.4.BOB::200" with PortalID 1,
  ''' SurveyID 2 and Username "anna" becomes "3.4.BOB::200||1.2.ANNA::&lt;new ticks&gt;". The
  ''' rebuilt entry always goes to the end.
  ''' </summary>
  Public Function SetWerbeoLastWorkDate(Cnn As Object, Trans As Object, IsForExport As Boolean, PortalID As Integer, SurveyID As Integer, Username As String, WorkDate As Date?) As Boolean

    Dim strParameter As String = ""
    Dim strSearchFor As String = ""

    Dim sb As New Text.StringBuilder()

    ' Invalid input returns False before the parameter is read or written.
    If PortalID = 0 Then Return False
    If SurveyID = 0 Then Return False
    If Username.Trim() = "" Then Return False
    If Not WorkDate.HasValue Then Return False


    If IsForExport Then
      strParameter = GetParameter(Cnn, Trans, clsEnums.eParameter.WerbeoExportLastWorkDate)
    Else
      strParameter = GetParameter(Cnn, Trans, clsEnums.eParameter.WerbeoImportLastWorkDate)
    End If

    ' Uppercasing the user name means "anna" and "ANNA" share one entry.
    strSearchFor = PortalID & "." & SurveyID & "." & Username.Trim().ToUpper()


    If strParameter.Trim <> "" Then
      Dim strParameters() As String = strParameter.Split("|")
      For Each Parameter As String In strParameters
        ' Matching on the "::" suffix stops key "1.2.ANNA" from also matching an entry for
        ' "1.2.ANNAB".
        If Parameter.Trim.StartsWith(strSearchFor & "::") Then
          'Do nothing because this is our parameter, will be added later!
        Else
          ' Splitting on a single "|" turns each "||" separator into an empty piece, so empty
          ' pieces are dropped here and the list is rejoined with "||".
          If Parameter.Trim = "" Then Continue For
          If Parameter.Trim = "||" Then Continue For
          If Parameter.Trim.Replace("|", "").Trim = "" Then Continue For

          If sb.Length > 0 Then sb.Append("||")
          sb.Append(Parameter)
        End If
      Next
    End If

    If sb.Length > 0 Then sb.Append("||")
    ' Stored as DateTime ticks, so reading the value back needs a conversion from ticks.
    sb.Append(strSearchFor & "::" & WorkDate.Value.Ticks)

    If IsForExport Then
      Return SetParameter(Cnn, Trans, clsEnums.eParameter.WerbeoExportLastWorkDate, sb.ToString)
    Else
      Return SetParameter(Cnn, Trans, clsEnums.eParameter.WerbeoImportLastWorkDate, sb.ToString)
    End If

  End Function

  ''' <summary>
  ''' Clears Date_Service_Upload so rows are uploaded again. Rows of the five known tables that have
  ''' a lock in tblLockStatus for their entity ID keep their date. Any exception returns False.
  ''' </summary>
  Public Function ResetCloud_Upload(ByVal Cnn As Object, ByVal Trans As Object, TableName As String) As Boolean
    Try

      ' _Acc is created once and reused by later calls on this instance.
      If _Acc Is Nothing Then _Acc = New clsAccess
      _Acc.OpenConnection(Cnn)

      ' Both sides are lowercased, so table names match regardless of case.
      Select Case TableName.Trim.ToLower
        Case "tblDaten".ToLower
          _Acc.Execute(Cnn, "UPDATE tblDaten SET Date_Service_Upload=NULL WHERE NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 30, Trans, True)
        Case "tblTrash".ToLower
          _Acc.Execute(Cnn, "UPDATE tblTrash SET Date_Service_Upload=NULL WHERE NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 30, Trans, True)
        Case "tblBeobachter".ToLower
          _Acc.Execute(Cnn, "UPDATE tblBeobachter SET Date_Service_Upload=NULL WHERE NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 30, Trans, True)
        Case "tblHerkunft".ToLower
          _Acc.Execute(Cnn, "UPDATE tblHerkunft SET Date_Service_Upload=NULL WHERE NOT GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)", 30, Trans, True)
        Case "tblGeometrie".ToLower
          _Acc.Execute(Cnn, "UPDATE tblGeometrie SET Date_Service_Upload=NULL WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 30, Trans, True)
        Case Else
          ' Other table names must be letters, digits or underscores before they are concatenated
          ' into SQL. These tables get no lock filter, so every row is reset.
          If Not Regex.IsMatch(TableName.Trim, "^[A-Za-z0-9_]+$") Then Return False
          _Acc.Execute(Cnn, "UPDATE " & TableName & " SET Date_Service_Upload=NULL", 30, Trans, True)
      End Select

      ' Runs for every accepted table name, so all deleted-record entries are flagged as not in
      ' the service again.
      _Acc.Execute(Cnn, "UPDATE tblDeletedRecords SET Flag_InService=0", 30, Trans, True)

      ResetCloud_Upload = True

    Catch ex As Exception
      ResetCloud_Upload = False
    End Try
  End Function

  ''' <summary>
  ''' Download counterpart of ResetCloud_Upload with the same lock filter and name check. It also
  ''' deletes the tblParameter row given by ID_Parameter and clears the download date of all
  ''' deleted-record entries.
  ''' </summary>
  Public Function ResetCloud_Download(ByVal Cnn As Object, ByVal Trans As Object, TableName As String, ID_Parameter As Integer) As Boolean
    Try
      If _Acc Is Nothing Then _Acc = New clsAccess
      _Acc.OpenConnection(Cnn)

      Select Case TableName.Trim.ToLower
        Case "tblDaten".ToLower
          _Acc.Execute(Cnn, "UPDATE tblDaten SET Date_Service_Download=NULL WHERE NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 30, Trans, True)
        Case "tblTrash".ToLower
          _Acc.Execute(Cnn, "UPDATE tblTrash SET Date_Service_Download=NULL WHERE NOT GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", 30, Trans, True)
        Case "tblBeobachter".ToLower
          _Acc.Execute(Cnn, "UPDATE tblBeobachter SET Date_Service_Download=NULL WHERE NOT GUID_Beobachter IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=3 AND ID_Locktype>0)", 30, Trans, True)
        Case "tblHerkunft".ToLower
          _Acc.Execute(Cnn, "UPDATE tblHerkunft SET Date_Service_Download=NULL WHERE NOT GUID_Herkunft IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=4 AND ID_Locktype>0)", 30, Trans, True)
        Case "tblGeometrie".ToLower
          _Acc.Execute(Cnn, "UPDATE tblGeometrie SET Date_Service_Download=NULL WHERE NOT GUID_Ort IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=2 AND ID_Locktype>0)", 30, Trans, True)
        Case Else
          If Not Regex.IsMatch(TableName.Trim, "^[A-Za-z0-9_]+$") Then Return False
          _Acc.Execute(Cnn, "UPDATE " & TableName & " SET Date_Service_Download=NULL", 30, Trans, True)
      End Select
      _Acc.Execute(Cnn, "DELETE FROM tblParameter WHERE ID_Parameter=" & ID_Parameter, 30, Trans, True)
      _Acc.Execute(Cnn, "UPDATE tblDeletedRecords SET Date_Service_Download=NULL", 30, Trans, True)

      ResetCloud_Download = True

    Catch ex As Exception
      ResetCloud_Download = False
    End Try
  End Function

  ''' <summary>
  ''' Returns the nearest location with the given Ortstyp, starting at the location itself when
  ''' IncludeOrt is set and otherwise at its parent. If none is found, the result has an empty GUID
  ''' and zero coordinates.
  ''' </summary>
  Public Function GetFirstParentOrtWithOrtstyp(Application As clsApplication, GUID_Ort As String, ID_Ortstyp As Integer, OnlyWithCoords As Boolean, IncludeOrt As Boolean) As udtOrtsdatenCoordsSimple
    Dim sb As New System.Text.StringBuilder
    Dim res As DataSet
    Dim Ort As New udtOrtsdatenCoordsSimple
    Ort.GUID_Ort = "" : Ort.xWGS84 = 0.0 : Ort.yWGS84 = 0.0

    Dim Parent As New udtOrtsdatenCoordsSimple
    Parent.GUID_Ort = "" : Parent.xWGS84 = 0.0 : Parent.yWGS84 = 0.0

    sb.Append("SELECT tblGeometrie.GUID_Ort As GUID_Ort, tblGeometrieOrtstypen.ID_Ortstyp AS ID_Ortstyp, tblGeometrie.xWGS84 As xWGS84, tblGeometrie.yWGS84 AS yWGS84")
    ' One query covers up to ten ancestor levels. Level i joins tblParent_i through GUID_Parent
    ' and adds columns GUID_Ort_i, ID_Ortstyp_i, xWGS84_i and yWGS84_i. Ancestors above level ten
    ' are never examined.
    For i = 1 To 10
      sb.Append(", tblParent_" & i & ".GUID_Ort AS GUID_Ort_" & i & ", tblGeometrieOrtstypen_" & i & ".ID_Ortstyp AS ID_Ortstyp_" & i & ", tblParent_" & i & ".xWGS84 AS xWGS84_" & i & ", tblParent_" & i & ".yWGS84 AS yWGS84_" & i)
    Next
    sb.Append(" FROM tblGeometrie ")
    ' The type join is filtered on ID_Ortstyp, so ID_Ortstyp is non-null only when that level has
    ' the requested type.
    sb.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort = tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp = " & ID_Ortstyp & " ")

    sb.Append("LEFT OUTER JOIN tblGeometrie tblParent_1 ON tblGeometrie.GUID_Parent = tblParent_1.GUID_Ort ")
    sb.Append("LEFT OUTER JOIN tblGeometrieOrtstypen tblGeometrieOrtstypen_1 ON tblParent_1.GUID_Ort = tblGeometrieOrtstypen_1.GUID_Ort AND tblGeometrieOrtstypen_1.ID_Ortstyp = " & ID_Ortstyp & " ")
    For i = 2 To 10
      sb.Append("LEFT OUTER JOIN tblGeometrie tblParent_" & i & " ON tblParent_" & i - 1 & ".GUID_Parent = tblParent_" & i & ".GUID_Ort ")
      sb.Append("LEFT OUTER JOIN tblGeometrieOrtstypen tblGeometrieOrtstypen_" & i & " ON tblParent_" & i & ".GUID_Ort = tblGeometrieOrtstypen_" & i & ".GUID_Ort AND tblGeometrieOrtstypen_" & i & ".ID_Ortstyp = " & ID_Ortstyp & " ")
    Next
    sb.Append("WHERE tblGeometrie.GUID_Ort=" & FormatGUID(GUID_Ort, Application.Database.OLEDBConnection, ",", True))

    res = Application.Database.GetDataset(sb.ToString)

    If res Is Nothing Then Return Ort
    If res.Tables.Count = 0 Then Return Ort
    If res.Tables(0).Rows.Count = 0 Then Return Ort

    With res.Tables(0).Rows(0)

      If IncludeOrt Then

        If NZ(.Item("ID_Ortstyp"), 0) > 0 Then
          ' A typed level is skipped only when OnlyWithCoords is set and both coordinates are
          ' zero.
          If (OnlyWithCoords AndAlso DBValueToDouble(.Item("xWGS84")) = 0.0) AndAlso (DBValueToDouble(.Item("yWGS84")) = 0.0) Then
            'Do nothing
          Else
            'We found the Ort itself -> return Ort Record
            Ort.GUID_Ort = FormatGUID_Std(NZ(.Item("GUID_Ort"), "").ToString)
            Ort.xWGS84 = DBValueToDouble(.Item("xWGS84"))
            Ort.yWGS84 = DBValueToDouble(.Item("yWGS84"))
            Return Ort
          End If
        End If

        ' Parent remembers the latest level seen that has coordinates and serves as a fallback.
        If DBValueToDouble(.Item("xWGS84")) <> 0.0 OrElse (DBValueToDouble(.Item("yWGS84")) <> 0.0) Then
          Parent.GUID_Ort = FormatGUID_Std(NZ(.Item("GUID_Ort"), "").ToString)
          Parent.xWGS84 = DBValueToDouble(.Item("xWGS84"))
          Parent.yWGS84 = DBValueToDouble(.Item("yWGS84"))
        End If

      End If

      ' Past the end of the chain the joined columns are null, and NZ turns them into 0, so those
      ' levels fall through without a match.
      For i = 1 To 10
        If NZ(.Item("ID_Ortstyp_" & i), 0) > 0 Then

          If (OnlyWithCoords AndAlso DBValueToDouble(.Item("xWGS84_" & i)) = 0.0) AndAlso (DBValueToDouble(.Item("yWGS84_" & i)) = 0.0) Then
            'Do nothing
          Else
            'We found the first parent Ort with correct Ortstyp
            Ort.GUID_Ort = FormatGUID_Std(NZ(.Item("GUID_Ort_" & i), "").ToString)
            Ort.xWGS84 = DBValueToDouble(.Item("xWGS84_" & i))
            Ort.yWGS84 = DBValueToDouble(.Item("yWGS84_" & i))
            Return Ort
          End If

          ' If the first typed ancestor has no coordinates, the last lower level with coordinates
          ' is returned. Example: parent 1 has coordinates but no type, and parent 2 has the type
          ' but no coordinates; with OnlyWithCoords set, parent 1 is returned. If no such level
          ' exists, an empty result is returned.
          Return Parent

        Else

          If DBValueToDouble(.Item("xWGS84_" & i)) <> 0.0 OrElse (DBValueToDouble(.Item("yWGS84_" & i)) <> 0.0) Then
            Parent.GUID_Ort = FormatGUID_Std(NZ(.Item("GUID_Ort_" & i), "").ToString)
            Parent.xWGS84 = DBValueToDouble(.Item("xWGS84_" & i))
            Parent.yWGS84 = DBValueToDouble(.Item("yWGS84_" & i))
          End If

        End If

      Next

    End With

    res?.Dispose()
    res = Nothing

    Return Ort

  End Function

  ''' <summary>
  ''' Fills grid values only where they are missing (MTB, LAEACellCode or LAEA1CellCode null or 0).
  ''' Rows are changed in place. The method exits without changes if any column needed by the
  ''' requested checks is absent.
  ''' </summary>
  Public Sub CheckDatasetRasters(ByRef oDataset As DataSet, Check_TK25 As Boolean, Check_LAEA10 As Boolean, Check_LAEA1 As Boolean)

    Dim objFP As New clsFundpunkt
    Dim CheckMTB As Boolean
    Dim CheckLAEACellCode As Boolean
    Dim CheckLAEA1CellCode As Boolean
    Dim Toleranz As clsEnums.eToleranz
    Dim StdToleranz As Integer
    Dim x, y As Double

    If Not oDataset.Tables(0).Columns.Contains("xWGS84") Then Exit Sub
    If Not oDataset.Tables(0).Columns.Contains("yWGS84") Then Exit Sub
    If Not oDataset.Tables(0).Columns.Contains("ID_Toleranz") Then Exit Sub
    If Check_TK25 Then
      If Not oDataset.Tables(0).Columns.Contains("MTB") Then Exit Sub
      If Not oDataset.Tables(0).Columns.Contains("MTBQ") Then Exit Sub
      If Not oDataset.Tables(0).Columns.Contains("Raster") Then Exit Sub
    End If
    If Check_LAEA10 Then
      If Not oDataset.Tables(0).Columns.Contains("LAEACellCode") Then Exit Sub
      If Not oDataset.Tables(0).Columns.Contains("LAEARaster") Then Exit Sub
    End If
    If Check_LAEA1 Then
      If Not oDataset.Tables(0).Columns.Contains("LAEA1CellCode") Then Exit Sub
    End If

    For Each DRow As DataRow In oDataset.Tables(0).Rows

      CheckMTB = False
      CheckLAEACellCode = False
      CheckLAEA1CellCode = False
      x = CDbl_DE(NZ(DRow("xWGS84"), 0))
      y = CDbl_DE(NZ(DRow("yWGS84"), 0))
      ' The tolerance is read through CDbl_DE and then truncated to an integer before it is
      ' compared with eToleranz.
      Toleranz = CInt(CDbl_DE(NZ(DRow("ID_Toleranz"), 0)))

      ' Rows without coordinates cannot be placed on a grid.
      If x = 0 AndAlso y = 0 Then Continue For
      If Check_TK25 Then
        If NZ(DRow("MTB"), 0) = 0 Then CheckMTB = True
      End If
      If Check_LAEA10 Then
        If NZ(DRow("LAEACellCode"), 0) = 0 Then CheckLAEACellCode = True
      End If
      If Check_LAEA1 Then
        If NZ(DRow("LAEA1CellCode"), 0) = 0 Then CheckLAEA1CellCode = True
      End If
      ' Rows whose requested columns are all filled are left untouched.
      If CheckMTB = False AndAlso CheckLAEACellCode = False AndAlso CheckLAEA1CellCode = False Then Continue For

      ' Maps the tolerance to a precision level from 0 to 5 that is passed to the raster value
      ' methods. Any tolerance not listed here gets level 5.
      Select Case Toleranz
        Case clsEnums.eToleranz.ungenau
          StdToleranz = 0
        Case clsEnums.eToleranz.Raster_MTB
          StdToleranz = 0
        Case clsEnums.eToleranz.Raster_TK25_Quadrant_ungenau
          StdToleranz = 1
        Case clsEnums.eToleranz.Raster_Quadrant
          StdToleranz = 1
        Case clsEnums.eToleranz.Raster_4tel_Quadrant
          StdToleranz = 2
        Case clsEnums.eToleranz.Raster_16tel_Quadrant
          StdToleranz = 3
        Case clsEnums.eToleranz.genau_500_bis_1000_m
          StdToleranz = 4
        Case Else
          StdToleranz = 5
      End Select

      Dim ii As Integer
      ' EPSG 4326 tells clsFundpunkt that x and y are WGS84 longitude and latitude.
      objFP.SetNewFundpunkt(x, y, 4326)
      If CheckMTB Then
        ii = objFP.TK25Raster
        DRow("MTB") = ii
        ' Level 0, or no TK25 sheet found, stores quadrant 0 and an empty raster. Example:
        ' Raster_Quadrant gives level 1, so MTBQ and TK25RasterValue(1) are stored.
        If ii > 0 AndAlso StdToleranz > 0 Then
          DRow("MTBQ") = objFP.TK25Quadrant
          DRow("Raster") = objFP.TK25RasterValue(StdToleranz)
        Else
          DRow("MTBQ") = 0
          DRow("Raster") = ""
        End If
      End If
      If CheckLAEACellCode Then
        ii = objFP.LAEA10CellCode
        DRow("LAEACellCode") = ii
        ' Same rule for the LAEA 10 km grid. The 1 km grid stores only its cell code.
        If ii > 0 AndAlso StdToleranz > 0 Then
          DRow("LAEARaster") = objFP.LAEA10RasterValue(StdToleranz)
        Else
          DRow("LAEARaster") = ""
        End If
      End If
      If CheckLAEA1CellCode Then
        ii = objFP.LAEA1CellCode
        DRow("LAEA1CellCode") = ii
      End If
    Next

  End Sub

  ''' <summary>
  ''' Climbs the tblArten ID_Parent chain one query per level, starting with the parent of ID_Art,
  ''' until an ancestor's type equals ID_Artentyp or the chain ends. Example: 10 has parent 5 (type
  ''' 3), and 5 has parent 2 (type 1); with ID_Artentyp 1 the result is 2. SystemCode receives that
  ''' ancestor's code.
  ''' </summary>
  Public Function GetIDArtParent(Application As clsApplication, ID_Art As Integer, ID_Artentyp As Integer, ByRef SystemCode As String) As Integer
    Dim sb As New System.Text.StringBuilder
    Dim res As DataSet

    SystemCode = ""

    Do
      sb.Clear()
      sb.Append("SELECT tblArtenParent.ID_Art AS ID_Art, tblArtenParent.SystemCode AS SystemCode, tblArtenParent.ID_ArtenTyp AS ID_ArtenTyp ")
      sb.Append("FROM tblArten ")
      sb.Append("LEFT OUTER JOIN tblArten tblArtenParent ON tblArten.ID_Parent = tblArtenParent.ID_Art ")
      sb.Append("WHERE tblArten.ID_Art = " & ID_Art)

      res = Application.Database.GetDataset(sb.ToString)

      ' An unknown ID_Art gives no row, so the input ID comes back with an empty SystemCode.
      If res.Tables(0).Rows.Count = 0 Then Exit Do

      ' With no parent, the left join yields a null ID, so the last ancestor reached is returned
      ' even though its type did not match.
      If CInt(NZ(res.Tables(0).Rows(0).Item("ID_Art"), "0")) = 0 Then Exit Do
      ID_Art = Int(NZ(res.Tables(0).Rows(0).Item("ID_Art"), "0"))
      SystemCode = NZ(res.Tables(0).Rows(0).Item("SystemCode"), "")

      If Int(NZ(res.Tables(0).Rows(0).Item("ID_Artentyp"), "0")) = ID_Artentyp Then Exit Do

    Loop

    res?.Dispose()
    res = Nothing

    Return ID_Art

  End Function

End Class
