Imports NORNERIO.Standard.Components

''' <summary>
''' Klasse zum Speichern von Aufnahme Details
''' </summary>
''' <remarks></remarks>
Public Class clsMultiImport_AufnahmeDetail


    ''' <summary>
    ''' Application
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Application As clsApplication
    ''' <summary>
    ''' ID_Zusatzinfo
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ID_Zusatzinfo As Integer
    ''' <summary>
    ''' GUID_Aufnahme
    ''' </summary>
    ''' <remarks></remarks>
    Public Property GUID_Aufnahme As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Aufnahme)
        End Get
        Set(Value As String)
            _GUID_Aufnahme = clsGlobalFunctions.FormatGUID_Std(Value)
        End Set
    End Property
    ''' <summary>
    ''' ID_Referenz
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ID_Referenz As Integer?
        Get
            Return _ID_Referenz
        End Get
        Set(Value As Integer?)
            _ID_Referenz = Value
        End Set
    End Property
    ''' <summary>
    ''' Wert
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Wert As String
        Get
            Return _Wert
        End Get
        Set(Value As String)
            ' Value must not be Nothing, because Trim is called on it directly.
            _Wert = Value.Trim
            ' Trimming first keeps surrounding spaces from counting against the limit; a
            ' 300-character text keeps its first 255 characters.
            If _Wert.Length > 255 Then _Wert = _Wert.Substring(0, 255)
        End Set
    End Property
    ''' <summary>
    ''' GUID_Detail
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property GUID_Detail As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Detail)
        End Get
    End Property

    ''' <summary>
    ''' Liefert den Insert-Befehl ohne Insert Into
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property InsertSQL As String
        Get
            Dim sb As New System.Text.StringBuilder
            ' The result is only the parenthesised value tuple, so several details can be joined
            ' after a single INSERT INTO.
            sb.Append("(")
            ' The value order is GUID_Detail, ID_Zusatzinfo, GUID_Aufnahme, ID_Referenz, Wert; the
            ' column list in the caller's statement must follow this order.
            sb.Append(clsGlobalFunctions.FormatGUID(GUID_Detail, Application.Database.OLEDBConnection, ",", True) & "," &
                      ID_Zusatzinfo & "," &
                      clsGlobalFunctions.FormatGUID(GUID_Aufnahme, Application.Database.OLEDBConnection, ",", True) & "," &
                      clsGlobalFunctions.FormatValue(ID_Referenz, False, True, "", Nothing, False, False, False) & "," &
                      clsGlobalFunctions.FormatValue(Wert, True, True, "", Nothing, False, False, False))
            sb.Append(")")
            Return sb.ToString
        End Get
    End Property

    ''' <summary>
    ''' Konstruktor mit Application als Parameter
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal Application As clsApplication)

        ' InsertSQL reads Application.Database, so Application must not be Nothing once InsertSQL
        ' is read.
        Me.Application = Application

        ' Created once per instance and never reset by ClearData, so each detail keeps its own
        ' GUID_Detail for its lifetime.
        _GUID_Detail = System.Guid.NewGuid.ToString
        ClearData()
    End Sub

    ''' <summary>
    ''' Alle Felder zurücksetzen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearData()
        ID_Zusatzinfo = 0
        _GUID_Aufnahme = ""

        _ID_Referenz = Nothing
        _Wert = ""
    End Sub

    ''' <summary>
    ''' Eigenschaft Wert
    ''' </summary>
    ''' <remarks></remarks>
    Private _Wert As String = ""

    ''' <summary>
    ''' Eigenschaft ID_Referenz
    ''' </summary>
    ''' <remarks></remarks>
    Private _ID_Referenz As Integer? = Nothing

    ''' <summary>
    ''' Eigenschaft GUID_Detail
    ''' </summary>
    ''' <remarks></remarks>
    Private _GUID_Detail As String = ""

    ''' <summary>
    ''' Eigenschaft GUID_Aufnahme
    ''' </summary>
    ''' <remarks></remarks>
    Private _GUID_Aufnahme As String = ""

End Class
