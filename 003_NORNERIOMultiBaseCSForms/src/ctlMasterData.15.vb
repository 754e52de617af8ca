Partial Public Class ctlMasterData
    Inherits System.Windows.Forms.UserControl

#Region "Delegates"

    ''' <summary>
    ''' These signatures fix the parameter lists that handlers of the control's events must match.
    ''' </summary>
    Public Delegate Sub ContextMenuOpeningEventHandler(X As Integer, Y As Integer, RowIndex As Integer, ColumnIndex As Integer, CellValue As Object)
    Public Delegate Sub DataSetChangedEventHandler(BackCommand As String)
    Public Delegate Sub ExecuteSQLStatementEventHandler(SQLStatement As String, ID_TableType As Integer)
    Public Delegate Sub FilterChangedEventHandler()
    Public Delegate Sub ItemAddedEventHandler()
    Public Delegate Sub ItemChangedEventHandler(GUIDItem As String, IDItem As Integer)
    Public Delegate Sub ItemDeletedEventHandler(GUIDItem As String, IDItem As Integer)
    Public Delegate Sub SearchBeobachtungenEventHandler(WhereClause As String)
    Public Delegate Sub SearchFilesEventHandler(GUIDs_Herkunft As List(Of String))
    Public Delegate Sub SelectionChangedEventHandler()
    Public Delegate Sub ShowArtensteckbriefEventHandler(ID_Art As Integer)
    Public Delegate Sub ShowInArtenbaumEventHandler(ID_Art As Integer)
    Public Delegate Sub ShowInGMapMapEventHandler(IDs_GeographicItems As List(Of String))
    Public Delegate Sub VisibleStatusChangedEventHandler()

#End Region   ' Delegates

#Region "Private Types"

    ''' <summary>
    ''' Bounding rectangle; bHasData marks whether the bounds have been set, because the fields of a
    ''' Structure start at zero, not Nothing.
    ''' </summary>
    Private Structure udtRect
        Public xMin As Double
        Public yMin As Double
        Public xMax As Double
        Public yMax As Double
        Public bHasData As Boolean
    End Structure

    ''' <summary>
    ''' Pairs a SystemCode with an ID_Art; as a Structure it is copied on assignment.
    ''' </summary>
    Private Structure udtSearchResult
        Public SystemCode As String
        Public ID_Art As Integer
    End Structure

#End Region   ' Private Types

End Class  ' ctlMasterdata
