' Declares the delegate signatures that event handlers of the observation UserControl must match,
' along with the enumeration of its detail display modes. Most signatures pass only IDs, GUID
' strings, WGS84 coordinates or flags, and the handlers look up anything else themselves. Two
' handlers get a ByRef argument so that they can write a decision back to the code that raised the
' event.
Partial Class Beobachtung
    Inherits System.Windows.Forms.UserControl

    Public Delegate Sub BeobachtungChangedEventHandler()
    Public Delegate Sub CopyBeobachtungZusatzDataEventHandler()
    Public Delegate Sub CreateBeobachterEventHandler()
    Public Delegate Sub CreateHerkunftEventHandler()
    Public Delegate Sub CreateSammlungEventHandler()
    Public Delegate Sub DisplayEPSGChangeEventHandler()
    Public Delegate Sub EditOrtEventHandler(ByVal GUID_Ort As String)
    Public Delegate Sub FilterArtEventHandler(ByVal ID_Art As Integer)
    Public Delegate Sub MapTypeChangedEventHandler()
    ''' <summary>
    ''' Cancel is ByRef so a handler can set it to True and the raising code can read that choice
    ''' back after the event returns.
    ''' </summary>
    Public Delegate Sub NavigatingEventHandler(ByRef Cancel As Boolean)
    Public Delegate Sub NewButtonClickEventHandler()
    Public Delegate Sub RefreshStatusBarEventHandler()
    Public Delegate Sub ResetMapControlEventHandler()
    Public Delegate Sub SaveOrtEventHandler(ByVal Ortsbezeichnung As String, ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal ID_Toleranz As Integer, ByVal Biotop As String, ByVal Hoehe As Integer, ByVal Region As String)
    Public Delegate Sub SetNewLockStatusEventHandler(ByVal NewStatus As Boolean)
    Public Delegate Sub SetWaitDescriptionEventHandler(ByVal Description As String)
    Public Delegate Sub ShowAddInEventHandler(ByVal ID_AddIn As Integer, ByVal GUID_Daten As String)
    Public Delegate Sub ShowArtensteckbriefEventHandler(ByVal ID_Art As Integer)
    Public Delegate Sub ShowGroupEventHandler(ByVal GUID_Group As String)
    Public Delegate Sub ShowInMapEventHandler(ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal GUID_Ort As String, ByVal CanEdit As Boolean)
    Public Delegate Sub ShowLiteraturArtEventHandler(ByVal ID_Art As Integer)
    Public Delegate Sub ShowLiteraturBeobachtungEventHandler(ByVal GUID_Daten As String, ByVal CanEdit As Boolean)
    ''' <summary>
    ''' DoContinue is ByRef, so the handler shown the save error decides whether the raising code
    ''' carries on.
    ''' </summary>
    Public Delegate Sub ShowMessageSaveErrorEventHandler(ByVal ErrorMsg As String, ByRef DoContinue As Boolean)
    Public Delegate Sub StoredEventHandler(ByVal HasChanges As Boolean)
    Public Delegate Sub TestButtonClickEventHandler()
    Public Delegate Sub UndoChangedEventHandler()

    ''' <summary>
    ''' Alle (0) asks RefreshDetailInfos to refresh whatever mode is shown.
    ''' </summary>
    Public Enum eDetailModus As Integer
        Alle = 0
        InfoArt = 1
        InfoBeobachtung = 2
        InfoGeographicItems = 3
    End Enum

End Class
