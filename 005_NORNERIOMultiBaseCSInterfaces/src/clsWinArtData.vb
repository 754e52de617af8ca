''' <summary>
''' Collects per-record values where the first value set wins: each Set_ID_* method stores its
''' argument only while the field is still 0, and each Set_Zusatzfeld_* method only while the stored
''' text is blank after trimming, keeping the argument untrimmed. Since those fields are read-only,
''' call order decides the result; passing 0 or blank leaves the field open for a later call.
''' Add_AnzahlDetails accumulates instead: it appends the trimmed text after ", " once something is
''' stored, so "a" then " b " gives "a, b", while a later blank text still adds a trailing ", ". The
''' remaining auto-properties are freely settable.
''' </summary>
Public Class clsWinArtData
    Private _ID_GenauigkeitAnzahl As Integer = 0
    Private _ID_Verhalten As Integer = 0
    Private _ID_Einheit As Integer = 0
    Private _ID_Qualitaet As Integer = 0
    Private _ID_Nachweistyp As Integer = 0
    Private _ID_Reproduktion As Integer = 0
    Private _ID_Habitat As Integer = 0
    Private _ID_Quartiertyp As Integer = 0

    Private _Zusatzfeld_Verhalten As String = ""
    Private _Zusatzfeld_AnzahlSpezifika As String = ""
    Private _Zusatzfeld_Nachweis As String = ""
    Private _Zusatzfeld_Methode As String = ""

    Private _AnzahlDetails As String = ""

    Public Property Biotop As String = ""
    Public Property ID_Toleranz As Integer = 0

    Public Property Zusatzfeld_Schutzgebiet As String = ""
    Public Property Zusatzfeld_Futterpflanze As String = ""
    Public Property Zusatzfeld_Uhrzeit As String = ""
    Public Property Zusatzfeld_Toleranz As String = ""

    Public Property Anzahl_Min As Integer = 0
    Public Property Anzahl_Max As Integer = 0

#Region "Properties"
    Public ReadOnly Property AnzahlDetails As String
        Get
            Return _AnzahlDetails
        End Get
    End Property
    Public ReadOnly Property ID_Quartiertyp As Integer
        Get
            Return _ID_Quartiertyp
        End Get
    End Property
    Public ReadOnly Property ID_Habitat As Integer
        Get
            Return _ID_Habitat
        End Get
    End Property
    Public ReadOnly Property ID_Qualitaet As Integer
        Get
            Return _ID_Qualitaet
        End Get
    End Property
    Public ReadOnly Property ID_GenauigkeitAnzahl As Integer
        Get
            Return _ID_GenauigkeitAnzahl
        End Get
    End Property
    Public ReadOnly Property ID_Nachweistyp As Integer
        Get
            Return _ID_Nachweistyp
        End Get
    End Property
    Public ReadOnly Property ID_Einheit As Integer
        Get
            Return _ID_Einheit
        End Get
    End Property
    Public ReadOnly Property ID_Reproduktion As Integer
        Get
            Return _ID_Reproduktion
        End Get
    End Property
    Public ReadOnly Property Zusatzfeld_Verhalten As String
        Get
            Return _Zusatzfeld_Verhalten
        End Get
    End Property
    Public ReadOnly Property Zusatzfeld_Methode As String
        Get
            Return _Zusatzfeld_Methode
        End Get
    End Property
    Public ReadOnly Property Zusatzfeld_Nachweis As String
        Get
            Return _Zusatzfeld_Nachweis
        End Get
    End Property
    Public ReadOnly Property Zusatzfeld_AnzahlSpezifika As String
        Get
            Return _Zusatzfeld_AnzahlSpezifika
        End Get
    End Property
    Public ReadOnly Property ID_Verhalten As Integer
        Get
            Return _ID_Verhalten
        End Get
    End Property

#End Region

    Public Sub Set_ID_Habitat(ID_Habitat As Integer)
        If _ID_Habitat = 0 Then _ID_Habitat = ID_Habitat
    End Sub
    Public Sub Set_ID_Quartiertyp(ID_Quartiertyp As Integer)
        If _ID_Quartiertyp = 0 Then _ID_Quartiertyp = ID_Quartiertyp
    End Sub
    Public Sub Set_ID_Qualitaet(ID_Qualitaet As Integer)
        If _ID_Qualitaet = 0 Then _ID_Qualitaet = ID_Qualitaet
    End Sub
    Public Sub Set_ID_GenauigkeitAnzahl(ID_GenauigkeitAnzahl As Integer)
        If _ID_GenauigkeitAnzahl = 0 Then _ID_GenauigkeitAnzahl = ID_GenauigkeitAnzahl
    End Sub
    Public Sub Add_AnzahlDetails(Text As String)
        If _AnzahlDetails.Trim <> "" Then _AnzahlDetails += ", "
        _AnzahlDetails += Text.Trim
    End Sub

    Public Sub Set_ID_Verhalten(ID_Verhalten As Integer)
        If _ID_Verhalten = 0 Then _ID_Verhalten = ID_Verhalten
    End Sub
    Public Sub Set_ID_Reproduktion(ID_Reproduktion As Integer)
        If _ID_Reproduktion = 0 Then _ID_Reproduktion = ID_Reproduktion
    End Sub
    Public Sub Set_ID_Nachweistyp(ID_Nachweistyp As Integer)
        If _ID_Nachweistyp = 0 Then _ID_Nachweistyp = ID_Nachweistyp
    End Sub
    Public Sub Set_ID_Einheit(ID_Einheit As Integer)
        If _ID_Einheit = 0 Then _ID_Einheit = ID_Einheit
    End Sub

    Public Sub Set_Zusatzfeld_Verhalten(Zusatzfeld_Verhalten As String)
        If _Zusatzfeld_Verhalten.Trim = "" Then _Zusatzfeld_Verhalten = Zusatzfeld_Verhalten
    End Sub
    Public Sub Set_Zusatzfeld_Nachweis(Zusatzfeld_Nachweis As String)
        If _Zusatzfeld_Nachweis.Trim = "" Then _Zusatzfeld_Nachweis = Zusatzfeld_Nachweis
    End Sub
    Public Sub Set_Zusatzfeld_Methode(Zusatzfeld_Methode As String)
        If _Zusatzfeld_Methode.Trim = "" Then _Zusatzfeld_Methode = Zusatzfeld_Methode
    End Sub
    Public Sub Set_Zusatzfeld_AnzahlSpezifika(Zusatzfeld_AnzahlSpezifika As String)
        If _Zusatzfeld_AnzahlSpezifika.Trim = "" Then _Zusatzfeld_AnzahlSpezifika = Zusatzfeld_AnzahlSpezifika
    End Sub
End Class
