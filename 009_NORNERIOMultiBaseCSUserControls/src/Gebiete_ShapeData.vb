''' <summary>
''' Shows the shape field/value rows of a location (Ort) in a read-only grid. Callers set
''' Application, then Ort, then call RefreshData, which takes the first table of Ort.ShapeData and
''' passes it to Refresh_ShapeData for binding and column layout. Setting Application clears Ort, so
''' Ort must be assigned afterwards. Dispose releases both the Ort and the bound table.
''' </summary>
Public Class Gebiete_ShapeData
#Region "Member"

    Private Const cRegistryName As String = "UserControls.Gebiete_ShapeData"

    Private _App As BaseClasses.clsApplication = Nothing
    Private _IsInit As Boolean = False

    Private _DataTable_ShapeData As DataTable = Nothing

#End Region

#Region "Properties"

    Public Property [Application] As BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As BaseClasses.clsApplication)
            _App = value
            Ort = Nothing
        End Set
    End Property
    Public Property Ort As BaseClasses.clsOrt

#End Region

    Public Sub RefreshData()
        If _App Is Nothing Then Return
        If Ort Is Nothing Then Return

        ' Without a data set the stored table becomes Nothing, and Refresh_ShapeData then leaves
        ' the grid empty.
        Dim shapeData As DataSet = Ort.ShapeData
        If shapeData IsNot Nothing Then
            _DataTable_ShapeData = shapeData.Tables(0)
        Else
            _DataTable_ShapeData = Nothing
        End If

        Refresh_ShapeData()

    End Sub

    Public Overloads Sub Dispose()

        If Ort IsNot Nothing Then
            ' Dispose disposes the assigned Ort itself, so that object must not be reused
            ' afterwards.
            Ort.Dispose()
        End If
        Ort = Nothing

        If _DataTable_ShapeData IsNot Nothing Then
            _DataTable_ShapeData.Dispose()
        End If
        _DataTable_ShapeData = Nothing

    End Sub

#Region "private"

    Private Sub Refresh_ShapeData()

        ' Unbinding first keeps old rows from staying visible when no table is present.
        DataGrid_ShapeData.DataSource = Nothing
        If _DataTable_ShapeData Is Nothing Then Return

        With DataGrid_ShapeData

            .DataSource = _DataTable_ShapeData

            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill

            ' The table must contain these named columns; otherwise Columns returns Nothing and
            ' this line throws.
            .Columns("GUID_GeometrieShapeData").Visible = False
            .Columns("GUID_Ort").Visible = False
            .Columns("FieldType").Visible = False

            .Columns("FieldName").HeaderText = "Shape-Feld"
            .Columns("Wert").HeaderText = "Wert"

            .RowHeadersVisible = False
            .ReadOnly = True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            .Refresh()
        End With

    End Sub

#End Region

End Class
