Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' Thin wrapper. All state lives in Daten_Details.
''' </summary>
Public Class ctlDetails

    ''' <summary>
    ''' Anwendung
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Application As clsApplication
        Get
            Return Daten_Details.Application
        End Get
        Set(value As clsApplication)
            Daten_Details.Application = value
        End Set
    End Property

    ''' <summary>
    ''' GUID des geladenen Datenbereiches
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property GUID_Daten() As String
        Get
            Return Daten_Details.GUID_Daten
        End Get
    End Property

    ''' <summary>
    ''' Grid löschen
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearGrid()
        ' An empty GUID unloads the current record. The refresh then redraws the grids without
        ' reloading data (last argument False).
        Daten_Details.LoadBeobachtung("", True)
        Daten_Details.RefreshGrid(True, True, True, True, True, False)
    End Sub

    ''' <summary>
    ''' Grids aktualisieren
    ''' </summary>
    ''' <param name="ReloadData"></param>
    ''' <remarks></remarks>
    Public Sub RefreshData(Optional ByVal ReloadData As Boolean = False)
        ' By default the grids are redrawn without reloading. Pass True to reload.
        Daten_Details.RefreshGrid(True, True, True, True, True, ReloadData)
    End Sub
End Class
