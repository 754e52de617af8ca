Option Strict Off
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses

''' <summary>
''' KBS-Parameter-Collection für einen Ort und eine Art
''' </summary>
Public Class clsFFHKBSParameters

    ''' <summary>
    ''' Spezielle KBS-Parameter für Gesamt- und Gutachterbewertungen
    ''' </summary>
    Public Enum eFFHKBSSpezialParameter
        TotalRatingYear = -1
        ConsultantRating = -2
        TotalRatingPeriod = -3
    End Enum
    ''' <summary>
    ''' Definiert die Fachgruppe, deren Parameter angezeigt werden sollen
    ''' </summary>
    Public Enum eFFHKBSParameterGroup
        ''' <summary>
        ''' These values are passed on as ID_KBSGruppe and compared with tblFFHKBS.ID_KBSGruppe, so
        ''' they must match the IDs stored there.
        ''' </summary>
        Population = 1
        Habitat = 2
        Impairments = 3
    End Enum

    Private _App As New clsApplication
    Private _GUID_Ort As String = ""
    Private _ID_Art As Integer = 0
    Private _Jahr As Integer = 0
    Private _IsForReportPeriod As Boolean = True
    ''' <summary>
    ''' Holds only the parameter most recently returned by Item. A call with other keys replaces it.
    ''' </summary>
    Private _KBSParameter As clsFFHKBSParameter = Nothing

    ''' <summary>
    ''' Erstellt ein neue Parameter-Collection für einen Ort und eine Art
    ''' </summary>
    ''' <param name="Application">Anwendung</param>
    ''' <param name="GUID_Ort">GUID des Ortes</param>
    ''' <param name="ID_Art">ID der Art</param>
    ''' <param name="Jahr">Jahr (der Kartierung) - wird bei ReportPeriod=True immer auf das Ende der Reportperiode umgerechnet</param>
    ''' <param name="IsForReportPeriod">Auswertung auf das Ende der Reportperiode durchführen</param>
    Public Sub New(ByVal Application As clsApplication, ByVal GUID_Ort As String, ByVal ID_Art As Integer, ByVal Jahr As Integer, ByVal IsForReportPeriod As Boolean)

        _App = Application
        _GUID_Ort = GUID_Ort
        _ID_Art = ID_Art
        _IsForReportPeriod = IsForReportPeriod

        'Wenn die Bewertung auf das Ende der Reportperiode bezogen sein soll, dann Jahr auf das Ende der Reportperiode des angegebenen Jahres umrechnen
        If _IsForReportPeriod = True Then
            Dim tmpFunctions As New BaseClasses.clsFunctions
            _Jahr = tmpFunctions.GetFFHDataPeriodEndJahrByPeriod(tmpFunctions.GetFFHDataPeriodNumber(Jahr))
        Else
            _Jahr = Jahr
        End If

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
    ''' GUID des Ortes
    ''' </summary>
    Public Property GUID_Ort() As String
        Get
            Return _GUID_Ort
        End Get
        Set(ByVal Value As String)
            _GUID_Ort = Value
        End Set
    End Property

    ''' <summary>
    ''' Gibt an, ob für die Auswertung die Bewertung auf das Ende der Reportperiode bezogen werden soll
    ''' </summary>
    Public Property IsForReportPeriod() As Boolean
        Get
            Return _IsForReportPeriod
        End Get
        Set(ByVal Value As Boolean)
            _IsForReportPeriod = Value
        End Set
    End Property

    ''' <summary>
    ''' Jahr
    ''' </summary>
    Public Property Jahr() As Integer
        Get
            Return _Jahr
        End Get
        Set(ByVal Value As Integer)
            _Jahr = Value
        End Set
    End Property

    ''' <summary>
    ''' ID der Art
    ''' </summary>
    Public Property ID_Art() As Integer
        Get
            Return _ID_Art
        End Get
        Set(ByVal Value As Integer)
            _ID_Art = Value
        End Set
    End Property

    ''' <summary>
    ''' (Read Only) Anzahl der KBS-Parameter für den Bereich
    ''' </summary>
    Default Public ReadOnly Property Count(ByVal ID_KBSGruppe As Integer) As Integer
        Get
            Dim t_where_Bundesland As String = ""
            Dim t_where_Jahr As String = ""

            ' Each missing key yields 0, so callers that loop up to Count - 1 run no iterations.
            If _GUID_Ort.Trim = "" Then Return 0
            If _App.Database.OLEDBConnection Is Nothing Then Return 0
            If _ID_Art = 0 Then Return 0
            If _Jahr = 0 Then Return 0

            'SQL erstellen
            If _App.System.Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland Then
                t_where_Bundesland = "Flag_20016 IN (1,-1)"
            Else
                t_where_Bundesland = "(Flag_20016 IN (1,-1) OR Flag_" & _App.System.Bundesland & " IN (1,-1))"
            End If

            ' NULL means an open bound and the other bounds are inclusive: JahrVon < Jahr + 1 is
            ' JahrVon <= Jahr, and JahrBis > Jahr - 1 is JahrBis >= Jahr. With Jahr = 5, a row
            ' with JahrBis = 5 counts and one with JahrBis = 4 does not.
            t_where_Jahr = "((JahrVon IS NULL AND JahrBis IS NULL) OR " & _
                           "(JahrVon IS NULL AND JahrBis > " & _Jahr - 1 & ") OR " & _
                           "(JahrVon < " & _Jahr + 1 & " AND JahrBis IS NULL) OR " & _
                           "(JahrVon < " & _Jahr + 1 & " AND JahrBis > " & _Jahr - 1 & "))"

            ' ID_KBSGruppe 0 counts all groups. Me(x) calls this default property.
            If ID_KBSGruppe = 0 Then
                Return _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_KBS", "tblFFHKBS", "ID_Art IN (" & _ID_Art & ") AND " & t_where_Bundesland & " AND " & t_where_Jahr & " AND Flag_Visible IN (1,-1)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            Else
                Return _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_KBS", "tblFFHKBS", "ID_Art IN (" & _ID_Art & ") AND " & t_where_Bundesland & " AND " & t_where_Jahr & " AND Flag_Visible IN (1,-1) AND ID_KBSGruppe=" & ID_KBSGruppe, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
            End If
        End Get
    End Property

    ''' <summary>
    ''' (Read only) Gibt einen String aller kritischer Kriterien (C) in dieser Gruppe als Übersicht zurück
    ''' </summary>
    ''' <param name="Type">Kriteriengruppe</param>
    ''' <returns>Kriterienliste (Kriterium1, Kriterium2, ...) oder "" bei Fehler</returns>
    Public ReadOnly Property C_Rating_Values(ByVal Type As eFFHKBSParameterGroup) As String
        Get
            Try
                Dim tmpParam As clsFFHKBSParameter
                Dim tmpBuilder As New System.Text.StringBuilder

                ' Me(Type) is the default Count property, so the loop covers only the criteria of
                ' this group. Value 3 is the rating C.
                For i As Integer = 0 To Me(Type) - 1
                    ' When keys are missing Item returns Nothing. The NullReferenceException on
                    ' .Value lands in the Catch, and the whole list becomes "".
                    tmpParam = Me.Item(i, Type)
                    If tmpParam.Value = 3 Then
                        If tmpBuilder.ToString = "" Then
                            tmpBuilder.Append(tmpParam.Kriterium)
                        Else
                            tmpBuilder.Append(", " & tmpParam.Kriterium)
                        End If
                    End If
                Next

                Return tmpBuilder.ToString.Trim
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' (Read Only) Gibt einen KBS-Parameter zurück
    ''' </summary>
    ''' <param name="Index">Index des Parameters (0 bis Anzahl-1)</param>
    ''' <param name="ID_KBSGruppe">Gruppe der Bewertung</param>
    Public ReadOnly Property Item(ByVal Index As Integer, Optional ByVal ID_KBSGruppe As Integer = 0) As clsFFHKBSParameter
        Get
            'mögliche Fehler abfangen
            If _App.Database.OLEDBConnection Is Nothing Then Return Nothing
            If _GUID_Ort.Trim = "" Then Return Nothing
            If _ID_Art = 0 Then Return Nothing
            If _Jahr = 0 Then Return Nothing

            'Wenn Parameter noch nicht bestimmt dann Parameter laden
            Dim tmpID_KBS As Integer = GetKBSID(Index, ID_KBSGruppe)
            ' A new object is built only when a key differs from the cached one, because its
            ' constructor queries the database. Repeated calls with the same keys return the same
            ' instance. A -1 from GetKBSID is passed to the constructor unchanged.
            If _KBSParameter Is Nothing Then
                _KBSParameter = New clsFFHKBSParameter(_App, tmpID_KBS, _GUID_Ort, _ID_Art, _Jahr, _IsForReportPeriod)
            Else
                If tmpID_KBS <> _KBSParameter.ID_KBS Or _
                   _GUID_Ort <> _KBSParameter.GUID_Ort Or _
                   _ID_Art <> _KBSParameter.ID_Art Or _
                   _Jahr <> _KBSParameter.Jahr Or _
                   _IsForReportPeriod <> _KBSParameter.IsForReportPeriod Then

                    _KBSParameter = New clsFFHKBSParameter(_App, tmpID_KBS, _GUID_Ort, _ID_Art, _Jahr, _IsForReportPeriod)
                End If
            End If


            Return _KBSParameter
        End Get
    End Property

    ''' <summary>
    ''' Gibt die ID des Parameters mit dem jeweiligen Index wieder (nach der Sortierung gemäß Vorgaben im KBS-Katalog)
    ''' </summary>
    ''' <param name="Index">Index des Parameters (0 bis Anzahl-1)</param>
    ''' <param name="ID_KBSGruppe">Gruppe der Bewertung</param>
    Private Function GetKBSID(ByVal Index As Integer, Optional ByVal ID_KBSGruppe As Integer = 0) As Integer
        Dim tmpSQL As String
        Dim tmp_where_Bundesland As String = ""
        Dim tmp_where_Jahr As String = ""

        'mögliche Fehler abfangen
        If _App.Database.OLEDBConnection Is Nothing Then Return -1
        If _GUID_Ort.Trim = "" Then Return -1
        If _ID_Art = 0 Then Return -1
        If _Jahr = 0 Then Return -1

        'Wenn Index größer als Anzahl-1 dann -1 zurückgeben
        If Index < 0 Or Index >= Me(0) Or Me(0) = 0 Then Return -1

        'Index auf Rückgabe-Datensatz umrechnen
        Index += 1 'Index = 0..Anzahl-1    RückgabeDS = 1..Anzahl 

        'SQL erstellen
        If _App.System.Bundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Deutschland Then
            tmp_where_Bundesland = "Flag_20016 IN (1,-1)"
        Else
            tmp_where_Bundesland = "(Flag_20016 IN (1,-1) OR Flag_" & _App.System.Bundesland & " IN (1,-1))"
        End If

        ' Must stay identical to the filter in Count. Otherwise the index lookup and the count
        ' disagree.
        tmp_where_Jahr = "((JahrVon IS NULL AND JahrBis IS NULL) OR " & _
                         "(JahrVon IS NULL AND JahrBis > " & _Jahr - 1 & ") OR " & _
                         "(JahrVon < " & _Jahr + 1 & " AND JahrBis IS NULL) OR " & _
                         "(JahrVon < " & _Jahr + 1 & " AND JahrBis > " & _Jahr - 1 & "))"

        If ID_KBSGruppe = 0 Then
            ' This picks the row at position Index (1-based) in ID_Sort, ID_KBS order. The inner
            ' query keeps the first Index rows and the outer query returns the last of them.
            ' Example: Index 3 keeps rows 1 to 3 and returns row 3. ID_KBS breaks ties in ID_Sort
            ' so the order stays the same between calls.
            tmpSQL = "SELECT TOP 1 A.ID_KBS FROM (SELECT TOP " & Index & " ID_KBS,ID_Sort FROM tblFFHKBS " & _
                                 "WHERE ID_Art IN (" & _ID_Art & ") AND " & tmp_where_Bundesland & " AND " & tmp_where_Jahr & " AND Flag_Visible IN (1,-1) " & _
                                 "ORDER BY ID_Sort,ID_KBS) A ORDER BY A.ID_Sort DESC, A.ID_KBS DESC"
        Else
            tmpSQL = "SELECT TOP 1 A.ID_KBS FROM (SELECT TOP " & Index & " ID_KBS,ID_Sort FROM tblFFHKBS " & _
                                 "WHERE ID_Art IN (" & _ID_Art & ") AND " & tmp_where_Bundesland & " AND " & tmp_where_Jahr & " AND Flag_Visible IN (1,-1) AND ID_KBSGruppe=" & ID_KBSGruppe & " " & _
                                 "ORDER BY ID_Sort,ID_KBS) A ORDER BY A.ID_Sort DESC, A.ID_KBS DESC"
        End If

        'Wert aus Datenbank laden
        Dim tmpValue As Integer = _App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, tmpSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
        ' A result of 0 is treated as not found and mapped to -1, the same value the guard clauses
        ' return.
        If tmpValue = 0 Then tmpValue = -1
        Return tmpValue
    End Function

End Class
