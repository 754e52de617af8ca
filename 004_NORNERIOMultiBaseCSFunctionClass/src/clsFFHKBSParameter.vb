Option Strict Off
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

''' <summary>
''' KBS-Parameter-Klasse für einen Ort, eine Art, ein Jahr und ein Kriterium
''' </summary>
Public Class clsFFHKBSParameter

#Region "Variablen"
    ''' <summary>
    ''' The key of this parameter is criterion, site, species, year and period flag.
    ''' clsFFHKBSParameters compares these to decide whether its cached instance still fits.
    ''' </summary>
    Private _ID_KBS As Integer = 0
    Private _GUID_Ort As String = ""
    Private _ID_Art As Integer = 0
    Private _Jahr As Integer = 0
    Private _IsForReportPeriod As Boolean = True
    ''' <summary>
    ''' 0 means the column was absent or empty. Group then falls back to the criterion text.
    ''' </summary>
    Private _ID_KBSGroup As Integer = 0

    Private _App As New clsApplication
    Private _Kriterium As String = ""
    Private _Kriterium_Info As String = ""
    Private _Einheit As String = ""
    Private _A As String = ""
    Private _B As String = ""
    Private _C As String = ""
    Private _Value As Integer = 0
    Private _GUID_Bewertung As String = ""
    Private _GUID_User As String = ""
    ''' <summary>
    ''' This field has no initializer, so it is Nothing until ClearData runs. The constructor always
    ''' reaches ClearData through ReadFromDatabase, which makes it "" afterwards.
    ''' </summary>
    Private _GUID_Beobachter As String
    Private _ValueDetail As String = ""
#End Region

#Region "Eigenschaften/Methoden"

    ''' <summary>
    ''' Erstellt einen neuen KBS-Parameter
    ''' </summary>
    ''' <param name="Application">Anwendung</param>
    ''' <param name="ID_KBS">ID des Berichtskriteriums</param>
    ''' <param name="GUID_Ort">GUID des Ortes</param>
    ''' <param name="ID_Art">ID der Art</param>
    ''' <param name="Jahr">Jahr (der Kartierung)</param>
    ''' <param name="IsForReportPeriod">Auswertung auf das Ende der Reportperiode durchführen</param>
    Public Sub New(ByVal Application As clsApplication, ByVal ID_KBS As Integer, ByVal GUID_Ort As String, ByVal ID_Art As Integer, ByVal Jahr As Integer, ByVal IsForReportPeriod As Boolean)

        _App = Application
        _ID_KBS = ID_KBS
        _GUID_Ort = GUID_Ort
        _ID_Art = ID_Art
        _Jahr = Jahr
        _IsForReportPeriod = IsForReportPeriod
        ' Loads immediately. Failures are swallowed and leave the cleared defaults, for example
        ' Value 0.
        ReadFromDatabase()

    End Sub

    ''' <summary>
    ''' Anwendung
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
        End Set
    End Property

    ''' <summary>
    ''' (Read Only) GUID des Ortes
    ''' </summary>
    Public ReadOnly Property GUID_Ort() As String
        Get
            Return _GUID_Ort
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) Jahr
    ''' </summary>
    Public ReadOnly Property Jahr() As Integer
        Get
            Return _Jahr
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) ID der Art
    ''' </summary>
    Public ReadOnly Property ID_Art() As Integer
        Get
            Return _ID_Art
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) Text einer Bewertung 
    ''' </summary>
    ''' <returns>A,B,C</returns>
    Public ReadOnly Property ValueText() As String
        Get
            ' Maps 1 to 3 onto A to C. 0 or any other value gives "".
            Select Case _Value
                Case 1
                    Return "A"
                Case 2
                    Return "B"
                Case 3
                    Return "C"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) Bewertung des Kriteriums (0-3)
    ''' </summary>
    Public ReadOnly Property Value() As Integer
        Get
            Return _Value
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) Gibt an, ob für die Auswertung die Bewertung auf das Ende der Reportperiode bezogen werden soll
    ''' </summary>
    Public ReadOnly Property IsForReportPeriod() As Boolean
        Get
            Return _IsForReportPeriod
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) Kriterium
    ''' </summary>
    Public ReadOnly Property Kriterium() As String
        Get
            Return _Kriterium
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) Info zum Kriterium
    ''' </summary>
    Public ReadOnly Property Kriterium_Info() As String
        Get
            Return _Kriterium_Info
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) Einheit
    ''' </summary>
    Public ReadOnly Property Einheit() As String
        Get
            Return _Einheit
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) Norm "A" für das Kriterium
    ''' </summary>
    Public ReadOnly Property A() As String
        Get
            Return _A
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) Norm "B" für das Kriterium
    ''' </summary>
    Public ReadOnly Property B() As String
        Get
            Return _B
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) Norm "C" für das Kriterium
    ''' </summary>
    Public ReadOnly Property C() As String
        Get
            Return _C
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) Detail-Wert der Bewertung (z.B. Anzahl Ind. für Populationsgröße etc.)
    ''' </summary>
    Public ReadOnly Property ValueDetail() As String
        Get
            Return _ValueDetail
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) GUID der Bewertung
    ''' </summary>
    Public ReadOnly Property GUID_Bewertung() As String
        Get
            Return _GUID_Bewertung
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) GUID des Users, der die Bewertung erfasst hat
    ''' </summary>
    Public ReadOnly Property GUID_User() As String
        Get
            Return _GUID_User
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) GUID des Beobachters, zu dessen Kartierung der Parameter gehört
    ''' </summary>
    Public ReadOnly Property GUID_Beobachter() As String
        Get
            Return _GUID_Beobachter
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) True - für den Parameter existiert eine Bewertung (A,B,C)
    ''' </summary>
    Public ReadOnly Property HasValue() As Boolean
        Get
            ' Value 0 means no single rating row was found. The query admits only ratings 1 to 3.
            If _Value <= 0 Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' ID des Berichtskriteriums
    ''' </summary>
    Public Property ID_KBS() As Integer
        Get
            Return _ID_KBS
        End Get
        Set(ByVal Value As Integer)
            _ID_KBS = Value
            ' Setting a new ID reloads all criterion and rating fields and replaces whatever was
            ' read before.
            ReadFromDatabase()
        End Set
    End Property

    ''' <summary>
    ''' (Read Only) Gruppe, als Mischung aus Hauptgruppe (Populationgröße, Habitatqualität vs. Beeinträchtigungen) und Kriterienbezeichnung 
    ''' </summary>
    ''' <returns>Wird aus der Datenbank ausgelesen (Spalte tblFFHKBS.ID_KBSGruppe), obsoleter Weg: Anhand des Kriteriumstextes abgeleitet</returns>
    Public ReadOnly Property Group() As clsFFHKBSParameters.eFFHKBSParameterGroup
        Get
            ' Option Strict Off converts the stored integer to the enum without checking that it
            ' lies between 1 and 3.
            If _ID_KBSGroup > 0 Then Return _ID_KBSGroup

            ' This fallback applies when ID_KBSGruppe is 0. The prefixes are compared after
            ' trimming and lower-casing, so they must match the stored criterion texts letter for
            ' letter.
            If _Kriterium.Trim.ToLower.StartsWith("Populationgröße".ToLower) = True Then
                Return clsFFHKBSParameters.eFFHKBSParameterGroup.Population
            ElseIf _Kriterium.Trim.ToLower.StartsWith("Habitatqualität".ToLower) = True Then
                Return clsFFHKBSParameters.eFFHKBSParameterGroup.Habitat
            ElseIf _Kriterium.Trim.ToLower.StartsWith("Beeinträchtigungen".ToLower) = True Then
                Return clsFFHKBSParameters.eFFHKBSParameterGroup.Impairments
            Else
                ' Nothing becomes enum value 0, which is no member of eFFHKBSParameterGroup.
                ' Callers have to treat 0 as unknown.
                Return Nothing
            End If
        End Get
    End Property

#End Region

    'Liest die aktuellen Daten aus der Datenbank 
    Private Sub ReadFromDatabase()
        Dim tmpData_Kriterium As New DataSet
        Dim tmpData_Value As New DataSet

        Try
            'Parameter löschen
            ClearData()

            'Abbrechen, wenn Paramater-Startbedingungen nicht erfüllt sind
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
            ' Only ID 0 stops here. A negative ID such as -1 from GetKBSID still runs both
            ' queries.
            If _ID_KBS = 0 Then Exit Sub

            'Kriterium aus tblFFHKBS bestimmen
            tmpData_Kriterium = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblFFHKBS WHERE ID_KBS=" & _ID_KBS, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

            ' Exactly one row is required. With none the criterion texts stay empty, but the
            ' rating is still queried.
            If tmpData_Kriterium.Tables(0).Rows.Count = 1 Then
                _Kriterium = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(tmpData_Kriterium.Tables(0).Rows(0).Item("Kriterium"), "")
                _Kriterium_Info = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(tmpData_Kriterium.Tables(0).Rows(0).Item("Kriterium_Info"), "")
                _Einheit = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(tmpData_Kriterium.Tables(0).Rows(0).Item("Einheit"), "")
                _A = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(tmpData_Kriterium.Tables(0).Rows(0).Item("A"), "")
                _B = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(tmpData_Kriterium.Tables(0).Rows(0).Item("B"), "")
                _C = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(tmpData_Kriterium.Tables(0).Rows(0).Item("C"), "")

                ' The returned table's columns are checked first because DataRow.Item throws an
                ' ArgumentException for a missing column.
                If tmpData_Kriterium.Tables(0).Columns.Contains("ID_KBSGruppe") = True Then 'Testweise nicht vorhandene Spalte abfangen
                    _ID_KBSGroup = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(tmpData_Kriterium.Tables(0).Rows(0).Item("ID_KBSGruppe"), 0)
                Else
                    _ID_KBSGroup = 0
                End If

            End If

            'Bewertung aus tblFFHBewertung bestimmen (Berichtszeitraum oder Einzeljahr)
            If _IsForReportPeriod = True Then
                ' Flag_Zeitraum separates period ratings (1 or -1) from single-year ratings, so
                ' the same Jahr can hold both kinds. When the flag is set, Jahr is the period end
                ' year computed by clsFFHKBSParameters.
                tmpData_Value = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblFFHBewertung WHERE GUID_Ort=" & NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_Art=" & _ID_Art & " AND ID_KBS=" & _ID_KBS & " AND Jahr=" & _Jahr & " AND Flag_Zeitraum IN (1,-1) AND Bewertung IN (1,2,3)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            Else
                tmpData_Value = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT * FROM tblFFHBewertung WHERE GUID_Ort=" & NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID(_GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_Art=" & _ID_Art & " AND ID_KBS=" & _ID_KBS & " AND Jahr=" & _Jahr & " AND NOT Flag_Zeitraum IN (1,-1) AND Bewertung IN (1,2,3)", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            End If

            ' Only a unique match is used. Zero or several rows leave Value 0, so duplicate
            ' ratings read as unrated.
            If tmpData_Value.Tables(0).Rows.Count = 1 Then
                _Value = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(tmpData_Value.Tables(0).Rows(0).Item("Bewertung"), 0)
                _ValueDetail = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(tmpData_Value.Tables(0).Rows(0).Item("Wert"), "")
                ' ToString turns DBNull into an empty string before NZ sees it.
                _GUID_Bewertung = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(tmpData_Value.Tables(0).Rows(0).Item("GUID_Bewertung").ToString, "")
                _GUID_User = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(tmpData_Value.Tables(0).Rows(0).Item("GUID_User").ToString, "")
                _GUID_Beobachter = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(tmpData_Value.Tables(0).Rows(0).Item("GUID_Beobachter").ToString, "")
            End If

        Catch ex As Exception

        End Try

    End Sub

    'Löscht alle Variablen
    Private Sub ClearData()
        ' Resets every loaded field so that a reload for another ID never mixes old and new data.
        ' The key fields stay as they are.
        Try
            _Kriterium = ""
            _Kriterium_Info = ""
            _Einheit = ""
            _A = ""
            _B = ""
            _C = ""
            _Value = 0
            _ID_KBSGroup = 0
            _ValueDetail = ""
            _GUID_Bewertung = ""
            _GUID_User = ""
            _GUID_Beobachter = ""
        Catch ex As Exception

        End Try
    End Sub
End Class
