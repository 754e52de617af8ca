''' <summary>
''' Property bag of style settings covering visibility, labelling font and field, line and fill
''' colours, line width and type, transparency and symbol options, with no behaviour of its own.
''' String properties start as empty strings rather than Nothing, and Sichtbar starts True. Every
''' other Boolean starts False and every numeric property starts at zero.
''' </summary>
Public Class clsKartenprojektStil
    Public Property Bezeichnung As String = ""
    Public Property Sichtbar As Boolean = True
    Public Property Treffer As Boolean
    Public Property Zentrumspunkte As Boolean
    Public Property Beschriftung As Boolean
    Public Property Beschriftungsfeld As String = ""
    Public Property Schriftart As String = ""
    Public Property Schriftgroesse As Single
    Public Property Schriftstil As String = ""
    Public Property Schriftfarbe As Integer
    Public Property Linienfarbe As Integer
    Public Property Linienstaerke As Integer
    Public Property Linienart As String = ""
    Public Property Fuellfarbe As Integer
    Public Property Flaechenfuellung As Boolean
    Public Property Transparenz As Integer
    Public Property Nadel As String = ""
    Public Property Symbol As String = ""
    Public Property Fundpunkt As String = ""
    Public Property Symbolgroesse As String = ""
    Public Property Verlauf As Boolean
    Public Property Symboldatei As String = ""
End Class
