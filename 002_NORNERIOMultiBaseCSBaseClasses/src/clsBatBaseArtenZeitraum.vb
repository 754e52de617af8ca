' Classifies a date as winter or summer for a species. The winter start and end days come from
' tblArtenDetails and are cached per species in two hashtables, or default to 1 October to 31
' March when none are found. GetZeitraum does the lookup, caching and classification. ClearArtData
' empties both caches so the next call reads the database again. Comparisons ignore the year by
' moving dates into the year 2000.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Public Class clsBatBaseArtenZeitraum
    Private _App As clsApplication
    ''' <summary>
    ''' Both caches map ID_Art to a Date in year 2000. An entry is added only after a stored value
    ''' has parsed, so species with no value or an unreadable value are queried again on every call.
    ''' </summary>
    Private _Database_Winter_Start As New Hashtable
    Private _Database_Winter_Ende As New Hashtable

    ''' <summary>
    ''' Result of GetZeitraum: the season and the year it is counted in.
    ''' </summary>
    Structure Zeitraum
        Dim Jahr As Integer
        Dim BatBaseZeitraum As clsEnums.eBatBaseZeitraum
    End Structure

    Property Application As clsApplication
        Set(ByVal _value As clsApplication)
            _App = _value
        End Set
        Get
            Application = _App
        End Get
    End Property


    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

    ''' <summary>
    ''' Always returns True.
    ''' </summary>
    Function ClearArtData() As Boolean
        _Database_Winter_Start.Clear()
        _Database_Winter_Ende.Clear()
        Return True
    End Function



    ''' <summary>
    ''' WinterStart and WinterEnde passed by the caller take precedence over the database, and only
    ''' their month and day are used. JoinWinter decides whether the part of winter after New Year
    ''' counts toward the previous year.
    ''' </summary>
    Function GetZeitraum(Datum As Nullable(Of Date), ID_Art As Integer, Optional UseArtensteckbrief As Boolean = True, Optional ByVal WinterStart As Nullable(Of Date) = Nothing, Optional ByVal WinterEnde As Nullable(Of Date) = Nothing, Optional JoinWinter As Boolean = True) As Zeitraum
        GetZeitraum = Nothing
        Dim Werte() As String
        Dim W As String
        Try
            GetZeitraum.Jahr = Nothing

            ' Stays in place when Datum is empty, or when an exception is caught before the season
            ' is set; Jahr is then 0.
            GetZeitraum.BatBaseZeitraum = clsEnums.eBatBaseZeitraum.Sommer_und_Winter
            If Datum.HasValue = False Then Exit Function

            'WinterStart oder WinterEnde nicht gesetzt => aus Datenbank ermitteln
            If Not WinterStart Is Nothing Then WinterStart = New Date(2000, WinterStart.Value.Month, WinterStart.Value.Day)
            If Not WinterEnde Is Nothing Then WinterEnde = New Date(2000, WinterEnde.Value.Month, WinterEnde.Value.Day)

            ' With UseArtensteckbrief False, the database and caches are skipped and any missing
            ' bound falls back to the defaults below.
            If UseArtensteckbrief = True Then
                If WinterStart Is Nothing Then
                    If _Database_Winter_Start.ContainsKey(ID_Art) = False Then
                        W = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Wert_String", "tblArtenDetails", "ID_Art=" & ID_Art & " AND ID_Referenz=60", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                        If W.Trim <> "" Then
                            ' The stored text is read as day.month, so "15.11" gives 15 November.
                            ' Text with fewer than two parts or non-numeric parts leaves the bound
                            ' unset, and an out-of-range day or month throws in New Date and ends
                            ' in the Catch.
                            Werte = W.Split(".")
                            If Werte.Length > 1 AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Werte(0)) AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Werte(1)) Then
                                WinterStart = New Date(2000, CInt(Werte(1)), CInt(Werte(0)))
                                _Database_Winter_Start.Add(ID_Art, WinterStart)
                            End If
                        End If
                    Else
                        WinterStart = _Database_Winter_Start.Item(ID_Art)
                    End If
                End If
                If WinterEnde Is Nothing Then
                    If _Database_Winter_Ende.ContainsKey(ID_Art) = False Then
                        W = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Wert_String", "tblArtenDetails", "ID_Art=" & ID_Art & " AND ID_Referenz=61", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
                        If W.Trim <> "" Then
                            Werte = W.Split(".")
                            If Werte.Length > 1 AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Werte(0)) AndAlso NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Werte(1)) Then
                                WinterEnde = New Date(2000, CInt(Werte(1)), CInt(Werte(0)))
                                _Database_Winter_Ende.Add(ID_Art, WinterEnde)
                            End If
                        End If
                    Else
                        WinterEnde = _Database_Winter_Ende.Item(ID_Art)
                    End If
                End If
            End If

            ' MERKEN : Monat NICHT verändern!!!! keine Gleichheit

            If WinterStart Is Nothing Then WinterStart = New Date(2000, 10, 1)
            ' Defaults are applied independently, so one bound can come from the database and the
            ' other from here.
            If WinterEnde Is Nothing Then WinterEnde = New Date(2000, 3, 31)

            ' Year 2000 is a leap year, so 29 February still gives a valid date.
            Dim Datum_Trunc As New Date(2000, Datum.Value.Month, Datum.Value.Day)
            ' Checked first: from the winter start to 31 December. With the defaults, 15.11.2021
            ' gives Winter 2021.
            If Datum_Trunc >= WinterStart Then
                GetZeitraum.Jahr = Datum.Value.Year
                GetZeitraum.BatBaseZeitraum = clsEnums.eBatBaseZeitraum.Winter
                Exit Function
            End If
            ' The winter days after New Year. With the defaults, 10.02.2022 gives Winter 2021 when
            ' JoinWinter is True, else Winter 2022.
            If Datum_Trunc <= WinterEnde Then
                If JoinWinter Then
                    GetZeitraum.Jahr = Datum.Value.Year - 1
                Else
                    GetZeitraum.Jahr = Datum.Value.Year
                End If
                GetZeitraum.BatBaseZeitraum = clsEnums.eBatBaseZeitraum.Winter
                Exit Function
            End If
            ' Any date between the two bounds, such as 01.06.2022 with the defaults, gives Sommer
            ' 2022.
            GetZeitraum.Jahr = Datum.Value.Year
            GetZeitraum.BatBaseZeitraum = clsEnums.eBatBaseZeitraum.Sommer
        Catch ex As Exception

        End Try
    End Function
End Class
