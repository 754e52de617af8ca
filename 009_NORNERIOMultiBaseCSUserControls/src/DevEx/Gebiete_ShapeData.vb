' Shows a place's shape data as a read-only grid. Callers set Application first, then Ort, then
' call RefreshData. RefreshData takes the first table of the place's ShapeData set and binds it
' through Refresh_ShapeData. Setting Application clears Ort, so that order matters.
Option Explicit On
Option Infer Off
Option Strict On


Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

Namespace DevEx
Public Class Gebiete_ShapeData
#Region "Gebiete_ShapeData"

#Region "Public Interface"

#Region "Sonstiges"

    Private _App As clsApplication = Nothing
    Private _DataTable_ShapeData As DataTable = Nothing

#End Region

#Region "Eigenschaften"

    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' Any earlier place is dropped here, so RefreshData exits early until Ort is assigned
            ' again.
            Ort = Nothing
        End Set
    End Property

    Public Property Ort() As clsOrt

#End Region

#Region "Methoden"

    Public Sub RefreshData()

        ' Refresh_ShapeData reads view settings from _App, so it must not run without one.
        If (_App Is Nothing) Then Exit Sub
        If (Ort Is Nothing) Then Exit Sub

        Dim dataSet As DataSet = Ort.ShapeData
        If (Not dataSet Is Nothing) Then
            ' Only the first table is shown; a missing DataSet binds Nothing instead.
            _DataTable_ShapeData = dataSet.Tables(0)
        Else
            _DataTable_ShapeData = Nothing
        End If

        Refresh_ShapeData()

    End Sub
    Public Overloads Sub Dispose()


        ' The assigned place is disposed along with the table, so callers should not reuse it
        ' afterwards.
        Ort?.Dispose()
        Ort = Nothing

        _DataTable_ShapeData?.Dispose()
        _DataTable_ShapeData = Nothing

    End Sub


#End Region

#End Region

    Private Sub Refresh_ShapeData()

        With DataGrid_ShapeData

            .BreiteAusfuellen = GridEx.eBreiteAusfuellen.Immer
            .AllowUserEditColumnPositions = False
            .AllowUserResizeColumns = False
            .AllowUserResizeRows = False
            .ShowRowHeaders = False
            .IsReadOnly = True
            .IsCanEditCell = False
            .ListItemSize = CType(_App.Optionen.ViewSettings.ListItemSize, GridEx.eListItemSize)
            .ListItemFont = CType(_App.Optionen.ViewSettings.ListItemFont, GridEx.eListItemFont)

            .SetDataSource(_DataTable_ShapeData, False, False)

            ' Column visibility and headers are applied after binding because they address the
            ' bound table's column names.
            .SpalteSichtbar("GUID_GeometrieShapeData") = False
            .SpalteSichtbar("GUID_Ort") = False
            .SpalteSichtbar("FieldType") = False

            .SpalteUeberschrift("FieldName") = "Shape-Feld"
            .SpalteUeberschrift("Wert") = "Wert"

        End With

    End Sub


#End Region

End Class
End Namespace
