Partial Public Class Gruppenbeobachtung
    Inherits UserControl

#Region "Delegaten / Events"
    Public Delegate Sub AddBeobachtungEventHandler(ID_Kategorie As Integer, ID_Art As Integer)

    Public Delegate Sub CreateBeobachterEventHandler()

    Public Delegate Sub CreateHerkunftEventHandler()

    Public Delegate Sub EditBeobachtungEventHandler(GUID_Daten As String, CanEdit As Boolean)

    Public Delegate Sub EditOrtEventHandler(GUID_Ort As String)

    Public Delegate Sub ShowInMapEventHandler(xWGS84 As Double, yWGS84 As Double, GUID_Ort As String, CanEdit As Boolean) 'Wird ausgelöst, wenn im Logbuch einen Koordinate angezeigt werden soll.

    Public Delegate Sub ShowDatensatzEventHandler(GUID_Daten As String) 'Wird ausgelöst, wenn ein GUID_Daten angezeigt werden soll.

    ''' <summary>
    ''' The list is passed as a reference, so every handler gets the same List instance the raising
    ''' code holds.
    ''' </summary>
    Public Delegate Sub EditItemsEventHandler(ByVal GUIDs_Daten As List(Of String)) 'Wird ausgelöst, wenn die Suche in den ausgewählten Datensätzen bearbeitet werden soll.

    Public Delegate Sub EditItemsMemoEventHandler(ByVal GUIDs_Daten As List(Of String)) 'Wird ausgelöst, wenn die MemoListe in den ausgewählten Datensätzen bearbeitet werden soll.

    Public Delegate Sub ShowLiteraturBeobachtungEventHandler(GUID_Daten As String, CanEdit As Boolean)

    Public Delegate Sub ShowAddInEventHandler(ID_AddIn As Integer, GUID_Daten As String)

    Public Delegate Sub ResetMapControlEventHandler()

    Public Delegate Sub DisplayEPSGChangeEventHandler()

    Public Delegate Sub MapTypeChangedEventHandler()

    Public Delegate Sub StoredEventHandler(ByVal HasChanges As Boolean)

    Public Delegate Sub NewButtonClickEventHandler()

    Public Delegate Sub SaveOrtEventHandler(Ortsbezeichnung As String, xWGS84 As Double, yWGS84 As Double, ID_Toleranz As Integer, Biotop As String, Hoehe As Integer, Region As String)

    Public Delegate Sub SelectionChangedEventHandler()

    Public Delegate Sub SetNewLockStatusEventHandler(ByVal NewStatus As Boolean)

    Public Delegate Sub ShowLiteraturArtEventHandler(ByVal ID_Art As Integer)

    Public Delegate Sub GroupChangedEventHandler()

    ''' <summary>
    ''' Cancel is passed ByRef, so a handler can set it to True and the code raising the event sees
    ''' that value once the handlers return. With several handlers attached, each one sees the value
    ''' left by the one before it.
    ''' </summary>
    Public Delegate Sub NavigatingEventHandler(ByRef Cancel As Boolean)

#End Region
End Class
