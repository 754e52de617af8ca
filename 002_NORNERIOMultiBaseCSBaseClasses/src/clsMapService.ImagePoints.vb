' Turns a map layer's observation rows into distinct pixel positions on the requested map image,
' and adds a Boolean converter that uses German yes/no words. GetPoints builds the layer query and
' loads the rows. For layers flagged for it, it also recomputes the coordinates for a raster type.
' It then projects each point into the request's EPSG and passes it to GetImagePointFromCoords.
' That function turns projected coordinates into pixels from the request's extent origin and
' scale, as PointToImagePoint does in place on a Coordinate. Unusable input becomes the point
' (10000, 10000).
Imports System.Web.Caching
Imports System.Drawing.Drawing2D
Imports System.Web
Imports System.Web.HttpContext
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NetTopologySuite.Geometries
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Drawing
Imports System.Drawing.Text
Imports System.ComponentModel

Partial Public Class clsMapService


    Public Delegate Sub HasErrorEventHandler(ByVal Ex As Exception)

    Private Enum eVerkettung
        eAnd = 1
        eOr
    End Enum

    Private Structure udtTextPoints
        Public oPoint As System.Drawing.Point
        Public oPointIcon As System.Drawing.Point?
        Public Text As String
    End Structure

    ''' <summary>
    ''' Returns pixels with duplicates removed twice: first by WGS84 position rounded to 5 decimals,
    ''' then by final pixel. ResultBeobachtungen still grows by the full row count, duplicates
    ''' included.
    ''' </summary>
    Private Function GetPoints(ByVal oData As clsMapRequestData, ByVal oLayer As clsConfigMapServerLayer) As List(Of System.Drawing.Point)
        Dim _Points As New List(Of System.Drawing.Point)
        Dim _List As New List(Of String)
        Dim _ListPoints As New List(Of String)

        Dim aktSQL As String

        Dim ds As DataSet = Nothing

        ' Both filters are wrapped in parentheses so that an OR inside either one cannot widen the
        ' combined AND condition.
        If oLayer.WhereClause.Trim <> "" Then
            aktSQL = _FuncMapServer.GetDataQuery_WMS_Map("(" & oLayer.WhereClause & ") AND (" & oData.WhereClause & ")", oLayer.MaxCount_WMS, oLayer.Flag_Exclude_Quality_NoValue, oLayer.Flag_Exclude_Quality_False, oLayer.Flag_Exclude_SensitiveSpecies, oLayer.Flag_Exclude_Verwendung, oData.ID_Bundesland, oData.IDsSensitiveSpecies)
        Else
            aktSQL = _FuncMapServer.GetDataQuery_WMS_Map(oData.WhereClause, oLayer.MaxCount_WMS, oLayer.Flag_Exclude_Quality_NoValue, oLayer.Flag_Exclude_Quality_False, oLayer.Flag_Exclude_SensitiveSpecies, oLayer.Flag_Exclude_Verwendung, oData.ID_Bundesland, oData.IDsSensitiveSpecies)
        End If

        ds = _Acc.GetDataSet(oLayer.Connection, aktSQL, 0, False, Nothing, True, 0)

        If ds Is Nothing Then Return _Points
        If ds.Tables(0).Rows.Count = 0 Then Return _Points

        oData.ResultBeobachtungen += ds.Tables(0).Rows.Count

        If oLayer.Flag_UseHerausgabe Then

            Dim eType As clsEnums.eRasterType
            ' EPSG 3035 selects the LAEA10 raster. Every other EPSG falls back to TK25.
            Select Case oData.EPSG
                Case 3035
                    eType = clsEnums.eRasterType.LAEA10
                Case Else
                    eType = clsEnums.eRasterType.TK25
            End Select

            _FuncMapServer.UpdateDatasetCoords(ds, False, oLayer.Flag_UseHerausgabe, New List(Of String), eType, 0)

        End If

        Dim xWGS84 As Double
        Dim yWGS84 As Double

        For Each dr As DataRow In ds.Tables(0).Rows

            xWGS84 = CDbl_DE(NZ(dr("xWGS84"), 0))
            yWGS84 = CDbl_DE(NZ(dr("yWGS84"), 0))

            ' Rounding happens before the key is built, so positions that differ only past the
            ' fifth decimal count as one point.
            xWGS84 = Math.Round(xWGS84, 5)
            yWGS84 = Math.Round(yWGS84, 5)

            If _List.Contains(xWGS84 & "-" & yWGS84) Then
                Continue For
            Else
                _List.Add(xWGS84 & "-" & yWGS84)
            End If

            _Proj.ProjectPoint(xWGS84, yWGS84, 4326, oData.EPSG)

            Dim opt As System.Drawing.Point? = GetImagePointFromCoords(xWGS84, yWGS84, oData)
            If opt IsNot Nothing Then
                If _ListPoints.Contains(opt.Value.X.ToString & "-" & opt.Value.Y.ToString) Then
                    Continue For
                Else
                    _ListPoints.Add(opt.Value.X.ToString & "-" & opt.Value.Y.ToString)
                End If

                _Points.Add(opt.Value)
            End If

        Next

        If ds IsNot Nothing Then
            ds.Dispose()
            ds = Nothing
        End If

        Return _Points

    End Function

    ''' <summary>
    ''' Maps a coordinate to pixel units in place, without rounding. For example, with xMinEPSG 1000
    ''' and BaX 10, X 1250 becomes 25. Y is measured from yMaxEPSG, the top edge of the extent.
    ''' </summary>
    Private Sub PointToImagePoint(ByRef oCoord As Coordinate, ByVal oData As clsMapRequestData)

        If Double.IsNaN(oCoord.X) Then
            oCoord.X = 10000
            oCoord.Y = 10000
            Exit Sub
        ElseIf Double.IsNaN(oCoord.Y) Then
            oCoord.X = 10000
            oCoord.Y = 10000
            Exit Sub
        End If

        ' A zero scale would make the double division yield Infinity or NaN, so it maps to (10000,
        ' 10000) like NaN input.
        If oData.BaX = 0 Then
            oCoord.X = 10000
            oCoord.Y = 10000
            Exit Sub
        End If
        If oData.BaY = 0 Then
            oCoord.X = 10000
            oCoord.Y = 10000
            Exit Sub
        End If

        oCoord.X = (oCoord.X - oData.xMinEPSG) / oData.BaX
        oCoord.Y = (oCoord.Y - oData.yMaxEPSG) / oData.BaY

    End Sub

    Private Function GetImagePointFromCoords(ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal oData As clsMapRequestData) As System.Drawing.Point
        Dim xTrans As Double
        Dim yTrans As Double
        Dim xParts As Integer
        Dim yParts As Integer

        If Double.IsNaN(xWGS84) Then
            Return New System.Drawing.Point(10000, 10000)
        ElseIf Double.IsNaN(yWGS84) Then
            Return New System.Drawing.Point(10000, 10000)
        End If

        xTrans = xWGS84 - oData.xMinEPSG
        yTrans = yWGS84 - oData.yMaxEPSG
        ' CInt rounds half to even and throws an OverflowException when the quotient is NaN,
        ' infinite or outside the Integer range. For example, BaX 0 gives Infinity, which lands in
        ' the catch and yields (10000, 10000).
        Try
            xParts = CInt(xTrans / oData.BaX)
            yParts = CInt(yTrans / oData.BaY)
        Catch ex As Exception
            xParts = 10000
            yParts = 10000
        End Try

        Return New System.Drawing.Point(xParts, yParts)

    End Function


End Class



''' <summary>
''' Shows Boolean values as "Ja" or "Nein" whatever destType is asked for.
''' </summary>
Friend Class BooleanDescConverter

    Inherits BooleanConverter

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destType As System.Type) As Object
        If CBool(value) Then
            Return "Ja"
        Else
            Return "Nein"
        End If
    End Function

    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object) As Object
        ' Parsing trims and lowercases the input, so " JA " is True. Only "ja", "1" and "true"
        ' give True, and any other text, including "nein" and empty text, gives False.
        Select Case value.ToString.Trim.ToLower
            Case "ja"
                Return True
            Case "1"
                Return True
            Case "true"
                Return True
            Case Else
                Return False
        End Select
    End Function
End Class
