' Lists five work states with fixed integer values, marked serializable and given an XML type
' namespace.
Namespace Vertraege

    <Serializable()>
    <System.Xml.Serialization.XmlType(Namespace:="https://service.melrevik.de/MBCS_BirdBase.asmx")>
    Public Enum eWorkStatus
        ''' <summary>
        ''' Explicit values keep integer casts stable even if members are reordered.
        ''' </summary>
        Offen = 0
        Pruefung = 1
        Bearbeitet_Eingetragen = 2
        Bearbeitet_NichtEingetragen = 3
        Pruefung_Rueckfrage = 4
    End Enum

End Namespace
