' Holds one imported weather observation, with measured values as nullable numbers plus station
' and descriptive texts, and renders it as a parenthesized SQL value tuple. Each text setter trims
' and caps its value when it is assigned, so InsertSQL can read the backing fields directly
' without checking lengths again. The constructor must run first because it stores the application
' object, and InsertSQL takes the database connection from it to format the GUID and the
' timestamp. Numeric values that were never set reach the formatter as empty strings, and a
' missing timestamp becomes the SQL keyword NULL.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses.Enums

Public Class clsMultiImport_Wetter
#Region "Eigenschaften"
    ''' <summary>
    ''' InsertSQL reads Database.OLEDBConnection from this object, so it must not be Nothing when
    ''' InsertSQL is read; the constructor sets it.
    ''' </summary>
    Public Property Application As clsApplication

    ''' <summary>
    ''' When this has no value, InsertSQL writes the literal NULL in the time position and does not
    ''' call FormatDate.
    ''' </summary>
    Public Property WetterZeit As DateTime?

    ''' <summary>
    ''' For an unset Nullable, ToString returns an empty string, so InsertSQL hands "" to
    ''' FormatValue for every measured value that was not filled.
    ''' </summary>
    Public Property Temperatur As Double?
    Public Property TemperaturMin As Double?
    Public Property TemperaturMax As Double?
    Public Property Taupunkt As Double?
    Public Property Niederschlag As Double?
    Public Property Wind As Double?
    Public Property WindRichtung As Integer?
    Public Property WindMax As Double?
    Public Property WindMaxRichtung As Integer?
    Public Property Sonnenschein As Double?
    Public Property Globalstrahlung As Double?
    Public Property Luftfeuchte As Integer?
    Public Property Luftdruck As Double?
    Public Property Bedeckung As Integer?
    Public Property Sichtweite As Integer?

    Public Property WetterStationHoehe As Double?
    Public Property WetterStationLat As Double?
    Public Property WetterStationLon As Double?
    Public Property WetterStationDistanz As Integer?

#Region "Stringeigenschaften"


    ''' <summary>
    ''' The field already holds the FormatGUID_Std form because the setter formats before storing,
    ''' and InsertSQL reads this field directly.
    ''' </summary>
    Private _GUID_Daten As String = ""
    Public Property GUID_Daten As String
        Get
            ' The getter applies FormatGUID_Std again on the stored value, so reads return the
            ' same standard form the setter produced.
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            ' Trim runs before formatting, so surrounding blanks never reach FormatGUID_Std; value
            ' must not be Nothing because Trim is called on it.
            _GUID_Daten = clsGlobalFunctions.FormatGUID_Std(value.Trim())
        End Set
    End Property

    Private _WetterBezug As String = ""
    Public Property WetterBezug As String
        Get
            Return _WetterBezug
        End Get
        Set(value As String)
            Me._WetterBezug = value.Trim()
            ' Caps the trimmed text at 10 characters. For example, a 12-character value keeps only
            ' its first 10, and shorter values are kept whole.
            If Me._WetterBezug.Length > 10 Then Me._WetterBezug = Me._WetterBezug.Substring(0, 10)
        End Set
    End Property

    Private _Wetterzustand As String = ""
    Public Property Wetterzustand As String
        Get
            Return _Wetterzustand
        End Get
        Set(value As String)
            Me._Wetterzustand = value.Trim()
            ' This is the same trim-then-cap pattern with a limit of 29. The following text
            ' properties differ only in their limits, which are 20, 255, 10, 10, 12 and 255.
            If Me._Wetterzustand.Length > 29 Then Me._Wetterzustand = Me._Wetterzustand.Substring(0, 29)
        End Set
    End Property

    Private _WetterIcon As String = ""
    Public Property WetterIcon As String
        Get
            Return _WetterIcon
        End Get
        Set(value As String)
            Me._WetterIcon = value.Trim()
            If Me._WetterIcon.Length > 20 Then Me._WetterIcon = Me._WetterIcon.Substring(0, 20)
        End Set
    End Property

    Private _WetterStation As String = ""
    Public Property WetterStation As String
        Get
            Return _WetterStation
        End Get
        Set(value As String)
            Me._WetterStation = value.Trim()
            If Me._WetterStation.Length > 255 Then Me._WetterStation = Me._WetterStation.Substring(0, 255)
        End Set
    End Property

    Private _WetterStationID As String = ""
    Public Property WetterStationID As String
        Get
            Return _WetterStationID
        End Get
        Set(value As String)
            Me._WetterStationID = value.Trim()
            If Me._WetterStationID.Length > 10 Then Me._WetterStationID = Me._WetterStationID.Substring(0, 10)
        End Set
    End Property

    Private _WetterStationWMO As String = ""
    Public Property WetterStationWMO As String
        Get
            Return _WetterStationWMO
        End Get
        Set(value As String)
            Me._WetterStationWMO = value.Trim()
            If Me._WetterStationWMO.Length > 10 Then Me._WetterStationWMO = Me._WetterStationWMO.Substring(0, 10)
        End Set
    End Property

    Private _WetterMesstyp As String = ""
    Public Property WetterMesstyp As String
        Get
            Return _WetterMesstyp
        End Get
        Set(value As String)
            Me._WetterMesstyp = value.Trim()
            If Me._WetterMesstyp.Length > 12 Then Me._WetterMesstyp = Me._WetterMesstyp.Substring(0, 12)
        End Set
    End Property

    Private _WetterQuelle As String = ""
    Public Property WetterQuelle As String
        Get
            Return _WetterQuelle
        End Get
        Set(value As String)
            Me._WetterQuelle = value.Trim()
            If Me._WetterQuelle.Length > 255 Then Me._WetterQuelle = Me._WetterQuelle.Substring(0, 255)
        End Set
    End Property



#End Region

#End Region

#Region "Insert-Anweisung erzeugen"
    ''' <summary>
    ''' Produces (v1,v2,...,v29) with a comma after every value except the last. The append order
    ''' below is the column order, so a new property needs its value inserted at the matching
    ''' position.
    ''' </summary>
    Public ReadOnly Property InsertSQL As String
        Get
            Dim Builder As New System.Text.StringBuilder
            Dim Zeit As String = Nothing
            If WetterZeit.HasValue = True Then
                Zeit = clsGlobalFunctions.FormatDate(WetterZeit.Value, Application.Database.OLEDBConnection, False)
            Else
                ' Written raw and unquoted, so the tuple carries the SQL NULL keyword and not a
                ' string.
                Zeit = "NULL"
            End If
            Builder.Append("(")
            ' Passes the field, which holds the already standardized GUID, to FormatGUID together
            ' with the application's connection.
            Builder.Append(clsGlobalFunctions.FormatGUID(Me._GUID_Daten, Me.Application.Database.OLEDBConnection, ",", True) & ",")
            ' Text values pass True as the second argument and numbers pass False; the capped
            ' backing fields are used, not the public getters.
            Builder.Append(clsGlobalFunctions.FormatValue(Me._WetterBezug, True, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(Zeit & ",")
            ' Replace turns a culture decimal comma into a dot. For example, 12.5 printed as
            ' "12,5" under a comma-decimal culture becomes "12.5" before it is formatted.
            Builder.Append(clsGlobalFunctions.FormatValue(Temperatur.ToString.Replace(",", "."), False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(TemperaturMin.ToString.Replace(",", "."), False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(TemperaturMax.ToString.Replace(",", "."), False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(Taupunkt.ToString.Replace(",", "."), False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(Niederschlag.ToString.Replace(",", "."), False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(Wind.ToString.Replace(",", "."), False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            ' Integer? values are passed directly, without ToString or comma replacement, because
            ' whole numbers carry no decimal separator.
            Builder.Append(clsGlobalFunctions.FormatValue(WindRichtung, False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(WindMax.ToString.Replace(",", "."), False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(WindMaxRichtung, False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(Sonnenschein.ToString.Replace(",", "."), False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(Globalstrahlung.ToString.Replace(",", "."), False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(Luftfeuchte, False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(Luftdruck.ToString.Replace(",", "."), False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(Bedeckung, False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(Sichtweite, False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(_Wetterzustand, True, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(_WetterIcon, True, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(_WetterStation, True, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(_WetterStationID, True, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(_WetterStationWMO, True, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(WetterStationHoehe.ToString.Replace(",", "."), False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(WetterStationLat.ToString.Replace(",", "."), False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(WetterStationLon.ToString.Replace(",", "."), False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")

            Builder.Append(clsGlobalFunctions.FormatValue(WetterStationDistanz, False, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            Builder.Append(clsGlobalFunctions.FormatValue(Me._WetterMesstyp, True, True, "", eDBMS.eUnbekannt, False, False, False) & ",")
            ' This last value has no trailing comma, so the closing parenthesis follows it
            ' directly.
            Builder.Append(clsGlobalFunctions.FormatValue(Me._WetterQuelle, True, True, "", eDBMS.eUnbekannt, False, False, False))
            Builder.Append(")")
            Return Builder.ToString()
        End Get
    End Property
#End Region

    ''' <summary>
    ''' GUID_Daten is assigned through the property, so the passed GUID is trimmed and standardized
    ''' on construction.
    ''' </summary>
    Public Sub New(Application As clsApplication, GUID_Daten As String)
        Me.Application = Application
        Me.GUID_Daten = GUID_Daten
    End Sub
End Class
