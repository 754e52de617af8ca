' Holds the supplementary values of one imported record and renders them through InsertSQL as one
' parenthesised, comma-separated SQL value tuple. The property setters trim and/or cut strings to
' fixed lengths, so values already fit before any SQL is built. InsertSQL reads the private
' backing fields directly and passes each value through FormatValue, FormatGUID, FormatDate or
' FormatBoolean, several of which take the Application's OLE DB connection. Application must
' therefore be set before InsertSQL is read; the constructor sets it first. The column order of
' the tuple is fixed only by the order of the Append calls.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses

Public Class clsMultiImport_Zusatz

#Region "Konstanten"


#End Region

#Region "Hilfsvariablen"

    ''' <summary>
    ''' Always holds the value after FormatGUID_Std, because only the GUID_Daten setter writes it;
    ''' InsertSQL reads it directly.
    ''' </summary>
    Private _GUID_Daten As String = ""
    Private _Lebensalter As String = ""
    Private _Aktenzeichen As String = ""
    Private _GUID_Daten_Copy As String = ""
    Private _GUID_Daten_Original As String = ""
    Private _WeitereBeobachter As String = ""
    Private _Formular_ID As String = ""
    Private _Zeitdifferenz As String = ""
    Private _Flugrichtung As String = ""
    Private _WWZeitdifferenz As String = ""
    Private _WWFlugrichtung As String = ""


#End Region

#Region "Properties"

    ''' <summary>
    ''' Source of Database.OLEDBConnection, which InsertSQL hands to the GUID, date and boolean
    ''' formatters.
    ''' </summary>
    Public Property Application As clsApplication
    Public Property WWFlugstrecke As Double = 0
    Public Property Flugstrecke As Double = 0
    Public Property WWTagesdifferenz As Integer = 0
    Public Property Tagesdifferenz As Integer = 0
    ''' <summary>
    ''' The nullable numbers reach InsertSQL via ToString, so an unset value becomes an empty string
    ''' rather than a number.
    ''' </summary>
    Public Property LenFluegel As Nullable(Of Double) = Nothing
    Public Property LenTeilfeder As Nullable(Of Double) = Nothing
    Public Property Fett As Nullable(Of Integer) = Nothing
    Public Property Muskel As Nullable(Of Integer) = Nothing
    Public Property Durchgang As Nullable(Of Integer) = Nothing
    Public Property AnzahlUnberingt As Nullable(Of Integer) = Nothing
    Public Property Brutnummer As Nullable(Of Integer) = Nothing
    Public Property ID_BStatus_1 As Integer = 0
    Public Property ID_BStatus_2 As Integer = 0
    Public Property ID_BStatus_3 As Integer = 0
    Public Property ID_BStatus_4 As Integer = 0
    Public Property ID_Art_Wirtsvogel As Integer = 0
    Public Property ID_Bearbeitungsstatus As Integer = 0
    Public Property ID_Fundzustand As Integer = 0
    Public Property ID_Fundursache As Integer = 0
    Public Property ID_Fundstatus As Integer = 0
    Public Property ID_VerifikationRing As Integer = 0
    Public Property Flag_DataValid As Boolean = False
    Public Property Flag_KorrekturDataValid As Boolean = False
    Public Property Flag_DruckstatusValid As Boolean = False
    Public Property Flag_CoordsLocked As Boolean = False
    Public Property ID_Vorgang As Integer = 0
    Public Property ID_Biotop As Integer = 0
    Public Property ID_Verletzung As Integer = 0
    Public Property ID_Koerperseite As Integer = 0
    Public Property ID_AktuellerZustand As Integer = 0

    ''' <summary>
    ''' Written to SQL as its Integer value via CInt, like Geschlecht.
    ''' </summary>
    Public Property ID_UnklareMeldung As clsEnums.eUnklareMeldung
    Public Property Flag_Publiziert As Boolean = False
    Public Property Flag_Benachrichtigt As Boolean = False

    ''' <summary>
    ''' When Nothing, IsDate is False and InsertSQL writes the literal NULL instead of a formatted
    ''' date.
    ''' </summary>
    Public Property DatumWiedervorlage As Nullable(Of Date) = Nothing
    Public Property Geburt As Nullable(Of Date) = Nothing
    Public Property Geschlecht As clsEnums.eGeschlecht
    ''' <summary>
    ''' Cut to 8 characters but not trimmed, e.g. "123456789" is stored as "12345678"; a Nothing
    ''' value fails on Length.
    ''' </summary>
    Public Property Lebensalter As String
        Get
            Return Me._Lebensalter
        End Get
        Set(value As String)
            Me._Lebensalter = value
            If _Lebensalter.Length > 8 Then
                _Lebensalter = _Lebensalter.Substring(0, 8)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Cut to 4 characters, e.g. "NNOST" is stored as "NNOS"; same 4-character rule as
    ''' WWFlugrichtung.
    ''' </summary>
    Public Property Flugrichtung As String
        Get
            Return Me._Flugrichtung
        End Get
        Set(value As String)
            Me._Flugrichtung = value
            If _Flugrichtung.Length > 4 Then
                _Flugrichtung = _Flugrichtung.Substring(0, 4)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same 8-character cut as Zeitdifferenz and Lebensalter.
    ''' </summary>
    Public Property WWZeitdifferenz As String
        Get
            Return Me._WWZeitdifferenz
        End Get
        Set(value As String)
            Me._WWZeitdifferenz = value
            If _WWZeitdifferenz.Length > 8 Then
                _WWZeitdifferenz = _WWZeitdifferenz.Substring(0, 8)
            End If
        End Set
    End Property

    Public Property WWFlugrichtung As String
        Get
            Return Me._WWFlugrichtung
        End Get
        Set(value As String)
            Me._WWFlugrichtung = value
            If _WWFlugrichtung.Length > 4 Then
                _WWFlugrichtung = _WWFlugrichtung.Substring(0, 4)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Not trimmed, so leading or trailing spaces count toward the 8 characters.
    ''' </summary>
    Public Property Zeitdifferenz As String
        Get
            Return Me._Zeitdifferenz
        End Get
        Set(value As String)
            Me._Zeitdifferenz = value
            If _Zeitdifferenz.Length > 8 Then
                _Zeitdifferenz = _Zeitdifferenz.Substring(0, 8)
            End If
        End Set
    End Property

    ''' <summary>
    ''' FormatGUID_Std is applied on both set and get, and the setter trims first; the value must
    ''' not be Nothing because Trim is called on it.
    ''' </summary>
    Public Property GUID_Daten As String
        Get
            Return Standard.Components.clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            Me._GUID_Daten = Standard.Components.clsGlobalFunctions.FormatGUID_Std(value.Trim())

        End Set
    End Property

    ''' <summary>
    ''' Trimming happens before the 255-character cut, so surrounding whitespace never uses up the
    ''' limit.
    ''' </summary>
    Public Property Aktenzeichen As String
        Get
            Return Me._Aktenzeichen
        End Get
        Set(value As String)
            Me._Aktenzeichen = value.Trim
            If Me._Aktenzeichen.Length > 255 Then
                Me._Aktenzeichen = Me._Aktenzeichen.Substring(0, 255)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only trimmed, with no FormatGUID_Std and no length cap, unlike GUID_Daten; InsertSQL formats
    ''' it later through FormatGUID.
    ''' </summary>
    Public Property GUID_Daten_Copy As String
        Get
            Return Me._GUID_Daten_Copy
        End Get
        Set(value As String)
            Me._GUID_Daten_Copy = value.Trim()

        End Set
    End Property

    Public Property GUID_Daten_Original As String
        Get
            Return Me._GUID_Daten_Original
        End Get
        Set(value As String)
            Me._GUID_Daten_Original = value.Trim()
        End Set
    End Property
    Public Property WeitereBeobachter As String
        Get
            Return Me._WeitereBeobachter
        End Get
        Set(value As String)
            Me._WeitereBeobachter = value.Trim
            If Me._WeitereBeobachter.Length > 255 Then
                Me._WeitereBeobachter = Me._WeitereBeobachter.Substring(0, 255)
            End If

        End Set
    End Property
    Public Property Formular_ID As String
        Get
            Return Me._Formular_ID
        End Get
        Set(value As String)
            Me._Formular_ID = value.Trim
            If Me._Formular_ID.Length > 255 Then
                Me._Formular_ID = Me._Formular_ID.Substring(0, 255)
            End If

        End Set
    End Property

#End Region

#Region "Properties readonly"

    ''' <summary>
    ''' Rebuilds the whole tuple on every read, so it reflects the property values at that moment;
    ''' no column names are emitted, so the caller's column list must match this order.
    ''' </summary>
    Public ReadOnly Property InsertSQL As String
        Get
            Dim sql As New Text.StringBuilder
            Dim geb As String
            ' Dates are formatted up front so they can be appended raw, already in the form the
            ' connection's formatter produced.
            If IsDate(Me.Geburt) Then
                geb = FormatDate(Me.Geburt, Me.Application.Database.OLEDBConnection, False)
            Else
                geb = "NULL"
            End If
            Dim datwv As String
            If IsDate(Me.DatumWiedervorlage) Then
                datwv = FormatDate(Me.DatumWiedervorlage, Me.Application.Database.OLEDBConnection, False)
            Else
                datwv = "NULL"
            End If
            sql.Append("(")
            ' Every Append ends with a comma so the next group can follow directly; only the final
            ' Formular_ID value omits it.
            sql.Append(FormatGUID(Me._GUID_Daten, Me.Application.Database.OLEDBConnection, ",", True) & ",")
            ' String fields go through FormatValue with (True, True) and numeric fields with
            ' (False, False); mixing these up for a column changes how its value is rendered.
            sql.Append(FormatValue(Me._Zeitdifferenz, True, True) & "," & FormatValue(Me.Tagesdifferenz, False, False) & "," & FormatValue(Me.Flugstrecke, False, False) & "," &
                       FormatValue(Me._Flugrichtung, True, True) & ",")
            sql.Append(FormatValue(Me._WWZeitdifferenz, True, True) & "," & FormatValue(Me.WWTagesdifferenz, False, False) & "," &
                       FormatValue(Me.WWFlugstrecke, False, False) & "," & FormatValue(Me._WWFlugrichtung, True, True) & ",")
            ' geb is appended as is, since it is either the formatted date or the literal NULL.
            sql.Append(geb & "," & FormatValue(Me._Lebensalter, True, True) & "," & FormatValue(CInt(Me.ID_UnklareMeldung), False, False) & "," &
                       FormatValue(CInt(Me.Geschlecht), False, False) & "," & CStr(FormatBoolean(Me.Flag_Publiziert, Me.Application.Database.OLEDBConnection)) & ",")
            sql.Append(FormatValue(ID_Koerperseite, False, False) & "," & FormatValue(ID_Verletzung, False, False) & "," & FormatValue(ID_AktuellerZustand, False, False) & "," & FormatValue(ID_Biotop, False, False) & ",")
            ' Each nullable value is turned into text and any comma is replaced by a dot, e.g. a
            ' wing length of 65,5 in a comma-decimal culture becomes "65.5"; an unset value yields
            ' "" and goes to FormatValue with the third flag True.
            sql.Append(FormatValue(Me.LenFluegel.ToString.Replace(",", "."), False, True) & "," & FormatValue(Me.LenTeilfeder.ToString.Replace(",", "."), False, True) & "," & FormatValue(Me.Fett.ToString.Replace(",", "."), False, True) & "," & FormatValue(Me.Muskel.ToString.Replace(",", "."), False, True) & "," & FormatValue(Me.Durchgang.ToString.Replace(",", "."), False, True) & ",")
            sql.Append(FormatValue(Me.ID_Art_Wirtsvogel, False, False) & "," & FormatValue(Me.ID_Fundzustand, False, False) & "," & FormatValue(Me.ID_Fundursache, False, False) & ",")
            sql.Append(FormatValue(Me.ID_Fundstatus, False, False) & "," & FormatValue(Me.ID_BStatus_1, False, False) & "," & FormatValue(Me.ID_BStatus_2, False, False) & ",")
            sql.Append(FormatValue(Me.ID_BStatus_3, False, False) & "," & FormatValue(Me.ID_BStatus_4, False, False) & ",")
            ' FormatBoolean takes the connection and its result is converted with CStr; the six
            ' boolean-related columns here keep this exact order.
            sql.Append(CStr(FormatBoolean(Me.Flag_Benachrichtigt, Me.Application.Database.OLEDBConnection)) & "," &
                       CStr(FormatBoolean(Me.Flag_CoordsLocked, Me.Application.Database.OLEDBConnection)) & "," & FormatValue(Me._Aktenzeichen, True, True) & "," &
                       CStr(FormatBoolean(Me.Flag_DataValid, Me.Application.Database.OLEDBConnection)) & "," & CStr(FormatBoolean(Me.Flag_KorrekturDataValid, Me.Application.Database.OLEDBConnection)) & "," &
                       CStr(FormatBoolean(Me.Flag_DruckstatusValid, Me.Application.Database.OLEDBConnection)) & ",")
            ' datwv is appended raw like geb, either a formatted date or NULL.
            sql.Append(datwv & "," & FormatValue(Me.ID_Bearbeitungsstatus, False, False) & "," & FormatValue(Me.ID_VerifikationRing, False, False) & "," & FormatValue(Me.ID_Vorgang, False, False) & ",")
            ' The copy and original GUIDs are stored only trimmed, so FormatGUID here is the only
            ' formatting they receive.
            sql.Append(FormatGUID(Me._GUID_Daten_Copy, Me.Application.Database.OLEDBConnection, ",", True) & "," & FormatGUID(Me._GUID_Daten_Original,
                        Me.Application.Database.OLEDBConnection, ",", True) & "," & FormatValue(Me._WeitereBeobachter, True, True) & ",")
            ' These two nullable integers are passed directly with a fourth argument "0" instead
            ' of going through ToString like the measurements.
            sql.Append(FormatValue(Me.AnzahlUnberingt, False, True, "0") & "," & FormatValue(Me.Brutnummer, False, True, "0") & "," & FormatValue(Me._Formular_ID, True, True))

            ' Closes the single tuple; several tuples would have to be joined by the caller.
            sql.Append(")")
            Return sql.ToString
        End Get
    End Property

#End Region

#Region "Konstruktoren"

    ''' <summary>
    ''' Application is assigned before GUID_Daten, and GUID_Daten goes through its setter, so the
    ''' stored GUID is trimmed and standardised; a Nothing GUID fails in Trim.
    ''' </summary>
    Public Sub New(Application As clsApplication, GUID_Daten As String)
        Me.Application = Application
        Me.GUID_Daten = GUID_Daten
    End Sub

#End Region

End Class
