' Reads monitoring data for one site, one species and one year from an OLE DB database and exposes
' it as properties: stored area, validity, proof of records, observers, reproduction state and
' ratings. The three keys GUID_Ort, ID_Art and Year go into every query. Each key setter stores
' its value and then calls ClearObjects, so the lazily built children (child sites, geometry and
' the two parameter sets) are rebuilt for the new keys on their next read. HasProof, Observer and
' ReproductionState cover the site together with all its child sites, while Area, IsValid and the
' rating lookups query the site alone. Every query uses the connection, timeout and transaction
' held by Application, and failures are caught and turned into a neutral default value.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Data.OleDb
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses.clsApplication
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsArt
Imports NORNERIO.MultiBaseCS.BaseClasses.clsMonitoring
Imports DotSpatial.Topology
Imports DotSpatial.Data


Public Class clsFFHMonitoringOrt
    Private _GUIDOrt As String = ""
    Private _ID_Project As Integer = 1
    Private _ID_Art As Integer
    Private _Year As Integer
    ''' <summary>
    ''' Created by the field initializer, so an instance made with the parameterless constructor
    ''' still has an application object; the second constructor and the Application setter replace
    ''' it.
    ''' </summary>
    Private _App As New clsApplication
    ''' <summary>
    ''' These four fields are caches. ClearObjects sets them all to Nothing, and the matching
    ''' properties build them again on first read.
    ''' </summary>
    Private _KBSParameterPeriod As clsFFHKBSParameters = Nothing
    Private _KBSParameter As clsFFHKBSParameters = Nothing
    Private _Geometry As clsOrt = Nothing
    Private _ChildOrte As clsFFHMonitoringOrte = Nothing

    Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            ' The cached children were built with the previous application object, and their
            ' getters never compare _App, so clearing here is the only way they pick up the new
            ' one.
            Call ClearObjects()
        End Set
    End Property

    Property ID_Art() As Integer
        Get
            Return _ID_Art
        End Get
        Set(ByVal value As Integer)
            _ID_Art = value
            ' The same pattern applies to ID_Art, Year and GUID_Ort: a key change drops all caches
            ' so no child built for the old keys survives.
            Call ClearObjects()
        End Set
    End Property

    Property Year() As Integer
        Get
            Return _Year
        End Get
        Set(ByVal value As Integer)
            _Year = value
            Call ClearObjects()
        End Set
    End Property

    Property GUID_Ort() As String
        Get
            Return _GUIDOrt
        End Get
        Set(ByVal value As String)
            _GUIDOrt = value
            Call ClearObjects()
        End Set
    End Property

    ReadOnly Property ChildOrte() As clsFFHMonitoringOrte
        Get
            ' Built on first read. The ElseIf also rebuilds when the cached collection's parent
            ' GUID, species or year no longer match the current keys.
            If _ChildOrte Is Nothing Then
                _ChildOrte = New clsFFHMonitoringOrte(_App, _ID_Art, _Year, _GUIDOrt)
            ElseIf _ChildOrte.GUID_Ort_Parent <> _GUIDOrt Or _ChildOrte.ID_Art <> _ID_Art Or _ChildOrte.Year <> _Year Then
                _ChildOrte = New clsFFHMonitoringOrte(_App, _ID_Art, _Year, _GUIDOrt)
            End If
            Return _ChildOrte
        End Get
    End Property

    ReadOnly Property Ort() As clsOrt
        Get
            ' The geometry depends only on the site GUID, so species and year changes do not
            ' affect the match test.
            If _Geometry Is Nothing Then
                _Geometry = New clsOrt(_App, _GUIDOrt, False)
            ElseIf _Geometry.GUID_Ort <> _GUIDOrt Then
                _Geometry = New clsOrt(_App, _GUIDOrt, False)
            End If
            Return _Geometry
        End Get
    End Property

    ReadOnly Property KBSParameters() As clsFFHKBSParameters
        Get
            ' Always created with False as the last argument. The ElseIf also rebuilds when the
            ' cached set reports IsForReportPeriod, so this property never hands out a period set.
            If _KBSParameter Is Nothing Then
                _KBSParameter = New clsFFHKBSParameters(_App, _GUIDOrt, _ID_Art, _Year, False)
            ElseIf _GUIDOrt <> _KBSParameter.GUID_Ort Or _ID_Art <> _KBSParameter.ID_Art Or _Year <> _KBSParameter.Jahr Or _KBSParameter.IsForReportPeriod Then
                _KBSParameter = New clsFFHKBSParameters(_App, _GUIDOrt, _ID_Art, _Year, False)
            End If
            Return _KBSParameter
        End Get
    End Property

    ReadOnly Property KBSParametersPeriod() As clsFFHKBSParameters
        Get
            Dim PeriodEndYear As Integer
            Dim FFHFunctions As New BaseClasses.clsFunctions
            ' The year used for the period set is the end year of the report period that contains
            ' _Year. It is worked out in two steps: first the period number, then that period's
            ' end year. This runs on every read, even when the cached set is reused.
            PeriodEndYear = FFHFunctions.GetFFHDataPeriodEndJahrByPeriod(FFHFunctions.GetFFHDataPeriodNumber(_Year))

            If _KBSParameterPeriod Is Nothing Then
                _KBSParameterPeriod = New clsFFHKBSParameters(_App, _GUIDOrt, _ID_Art, PeriodEndYear, True)
            ElseIf _GUIDOrt <> _KBSParameterPeriod.GUID_Ort Or _ID_Art <> _KBSParameterPeriod.ID_Art Or PeriodEndYear <> _KBSParameterPeriod.Jahr Or _KBSParameterPeriod.IsForReportPeriod = False Then
                _KBSParameterPeriod = New clsFFHKBSParameters(_App, _GUIDOrt, _ID_Art, PeriodEndYear, True)
            End If
            Return _KBSParameterPeriod
        End Get
    End Property

    ReadOnly Property Area() As Double
        Get
            Dim sTmp, sSQL As String
            Dim Ort As clsOrt


            Try
                ' A fixed ID_Zusatzinfo value picks the stored area entry for this site, species
                ' and year. The GUID is formatted for a single-value comparison with "=".
                sSQL = "SELECT Wert FROM tblFFHDaten WHERE ID_Zusatzinfo=2080 AND ID_Art=" & _ID_Art & " AND GUID_Ort=" & FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True) & " AND Jahr=" & _Year
                ' A missing row or a null value becomes "", which is not numeric. So a site with
                ' no stored area reports its geometry area.
                sTmp = NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "")

                ' Spaces are removed and a point becomes a comma. For example, "1 234.5" turns
                ' into "1234,5", which IsNumeric and CDbl read as 1234.5 under a culture that uses
                ' the comma as decimal separator.
                sTmp = sTmp.Replace(" ", "").Replace(".", ",")

                If Not IsNumeric(sTmp) Then
                    ' A fresh clsOrt is built here rather than using the cached Ort property, and
                    ' its Area becomes the result.
                    Ort = New clsOrt(_App, _GUIDOrt, False)
                    Area = Ort.Area
                    Exit Property
                End If

                Area = CDbl(sTmp)
            Catch ex As Exception
                ' Any failure, including a value that passes IsNumeric but fails CDbl, yields 0. A
                ' caller therefore cannot tell an error apart from an area of zero.
                Area = 0
            End Try
        End Get
    End Property

    ReadOnly Property IsValid() As Boolean
        Get
            Dim sSQL As String
            Try
                ' A second fixed ID_Zusatzinfo value selects the validity entry, and its
                ' ID_Referenz is read as the flag.
                sSQL = "SELECT ID_Referenz FROM tblFFHDaten WHERE ID_Zusatzinfo=2081 AND ID_Art=" & _ID_Art & " AND GUID_Ort=" & FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True) & " AND Jahr=" & _Year
                ' A missing row or a null becomes False. A numeric value is True unless it is
                ' zero. A value CBool cannot convert throws and ends in the catch, which also
                ' gives False.
                IsValid = CBool(NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), False))
            Catch ex As Exception
                IsValid = False
            End Try
        End Get
    End Property

    ReadOnly Property HasProof() As Boolean
        Get
            Dim GUIDS As String
            Try
                ' The site GUID is put in front of its children's GUIDs. For example, site "A"
                ' with children "B,C" gives "A,B,C". FormatGUID then formats that comma-separated
                ' list for use inside IN (...).
                If Ort.ChildOrte_All_GUIDs <> "" Then
                    GUIDS = _GUIDOrt & "," & Ort.ChildOrte_All_GUIDs
                Else
                    GUIDS = _GUIDOrt
                End If

                ' The result is True as soon as at least one tblDaten record exists for the year,
                ' the species and any GUID in the list. Both no records and any error give False.
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "ID_Daten", "tblDaten", "Jahr=" & _Year & " AND ID_Art=" & _ID_Art & " AND GUID_Ort IN (" & FormatGUID(GUIDS, _App.Database.OLEDBConnection, ",") & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                    Return True
                End If

                Return False
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    ReadOnly Property Observer() As String
        Get
            Dim sSQL_Beobachter As String
            Dim Beobachter As New Text.StringBuilder
            Dim oData As DataSet
            Dim GUIDS As String
            Try

                If Ort.ChildOrte_All_GUIDs <> "" Then
                    GUIDS = _GUIDOrt & "," & Ort.ChildOrte_All_GUIDs
                Else
                    GUIDS = _GUIDOrt
                End If

                ' The inner query collects observer IDs from matching records of the site and its
                ' children. Because the outer query filters tblBeobachter with IN, each matching
                ' observer row appears once, however many records it has, and the rows are sorted
                ' by name.
                sSQL_Beobachter = "SELECT Beobachter FROM tblBeobachter WHERE ID_Beobachter IN " &
                                      "(SELECT ID_Beobachter FROM tblDaten WHERE Jahr=" & _Year & " AND ID_Art=" & _ID_Art & " AND GUID_Ort IN " &
                                      "(" & FormatGUID(GUIDS, _App.Database.OLEDBConnection, ",") & ")) " &
                                         "ORDER BY Beobachter"

                oData = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL_Beobachter, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
                ' A missing data set or an empty result both yield an empty string, just as an
                ' error does.
                If oData Is Nothing Then
                    Return ""
                End If
                If oData.Tables(0).Rows.Count = 0 Then
                    Return ""
                End If

                For iRow As Integer = 0 To oData.Tables(0).Rows.Count - 1
                    ' Names are trimmed and joined with ", ". Rows "Alpha " and " Beta" give
                    ' "Alpha, Beta". A first name that trims to empty leaves the builder empty, so
                    ' the next name is added without a leading comma.
                    If Beobachter.ToString = "" Then
                        Beobachter.Append(oData.Tables(0).Rows(iRow).Item("Beobachter").ToString.Trim)
                    Else
                        Beobachter.Append(", " & oData.Tables(0).Rows(iRow).Item("Beobachter").ToString.Trim)
                    End If
                Next

                Return Beobachter.ToString
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ReadOnly Property ReproductionState() As String
        Get
            Dim WertIndex As Integer
            Dim GUIDS As String
            Try
                If Ort.ChildOrte_All_GUIDs <> "" Then
                    GUIDS = _GUIDOrt & "," & Ort.ChildOrte_All_GUIDs
                Else
                    GUIDS = _GUIDOrt
                End If

                ' The query takes the highest ID_Wertigkeit among the reproduction entries linked
                ' to matching records of the site and its children. When no record matches, MAX
                ' returns null, which NZ turns into 0.
                WertIndex = CInt(NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT MAX(ID_Wertigkeit) FROM tblDaten INNER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion WHERE Jahr=" & _Year & " AND ID_Art=" & _ID_Art & " AND GUID_Ort IN (" & FormatGUID(GUIDS, _App.Database.OLEDBConnection, ",") & ")", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0))
                ' A value of 0 means no reproduction data was found, so the state is reported as
                ' an empty string rather than looked up.
                If WertIndex = 0 Then
                    Return ""
                End If

                ' The text returned is the row whose ranking equals the highest ranking.
                Return CStr(NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, "SELECT Reproduktion FROM tblReproduktion WHERE ID_Wertigkeit=" & WertIndex, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), ""))
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' This is the default property, so callers can write obj(group, isForPeriod). Each of the
    ''' three groups maps to a fixed ID_KBS value. Any other group leaves Index at 0, and the query
    ''' then filters on ID_KBS=0.
    ''' </summary>
    Default ReadOnly Property TotalRating(ByVal Type As clsFFHKBSParameters.eFFHKBSParameterGroup, ByVal IsForPeriod As Boolean) As Integer
        Get
            Dim Index As Integer
            Dim sSQL As String
            Try
                Select Case Type
                    Case clsFFHKBSParameters.eFFHKBSParameterGroup.Habitat
                        Index = 1092
                    Case clsFFHKBSParameters.eFFHKBSParameterGroup.Impairments
                        Index = 1093
                    Case clsFFHKBSParameters.eFFHKBSParameterGroup.Population
                        Index = 1091
                End Select
                ' Period ratings are stored under the period end year with Flag_Zeitraum 1 or -1.
                ' Yearly ratings use _Year and exclude those flags. Under SQL null logic, a row
                ' with a null Flag_Zeitraum matches neither branch.
                If IsForPeriod = True Then
                    Dim FFHFunctions As New BaseClasses.clsFunctions
                    sSQL = "SELECT Bewertung FROM tblFFHBewertung " &
                                        "WHERE GUID_Ort=" & FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True) &
                                           " AND ID_Art=" & _ID_Art &
                                           " AND ID_KBS=" & Index &
                                           " AND Jahr=" & FFHFunctions.GetFFHDataPeriodEndJahr(_Year) &
                                           " AND Flag_Zeitraum IN (1,-1)"

                Else
                    sSQL = "SELECT Bewertung FROM tblFFHBewertung " &
                                        "WHERE GUID_Ort=" & FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True) &
                                           " AND ID_Art=" & _ID_Art &
                                           " AND ID_KBS=" & Index &
                                           " AND Jahr=" & _Year &
                                           " AND NOT Flag_Zeitraum IN (1,-1)"
                End If


                ' A missing rating or a null becomes 0, and any exception also gives 0.
                TotalRating = CInt(NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0))
            Catch ex As Exception
                TotalRating = 0
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Uses the same filters as TotalRating but returns the whole rating row. Here the period year
    ''' comes from the period number of _Year and that period's end year, which is the same pair of
    ''' calls KBSParametersPeriod uses.
    ''' </summary>
    ReadOnly Property TotalRating_Bewertung(ByVal Type As clsFFHKBSParameters.eFFHKBSParameterGroup, ByVal IsForPeriod As Boolean) As clsFFHMonitoring.Bewertung
        Get
            Dim Index As Integer
            Dim sSQL As String
            Dim oFFHFunctions As New BaseClasses.clsFunctions
            Dim oData As DataSet
            ' These defaults are what callers receive when no row is found, when several rows are
            ' found, or when the lookup fails.
            Dim oRet As New clsFFHMonitoring.Bewertung
            oRet.Bewertung = 0
            oRet.GUID_Bewertung = ""
            oRet.GUID_User = ""
            oRet.Wert = ""
            Try
                Select Case Type
                    Case clsFFHKBSParameters.eFFHKBSParameterGroup.Habitat
                        Index = 1092
                    Case clsFFHKBSParameters.eFFHKBSParameterGroup.Impairments
                        Index = 1093
                    Case clsFFHKBSParameters.eFFHKBSParameterGroup.Population
                        Index = 1091
                End Select
                If IsForPeriod = True Then
                    sSQL = "SELECT GUID_Bewertung,Bewertung,Wert,GUID_User FROM tblFFHBewertung " &
                                        "WHERE GUID_Ort=" & FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True) &
                                           " AND ID_Art=" & _ID_Art &
                                           " AND ID_KBS=" & Index &
                                           " AND Jahr=" & oFFHFunctions.GetFFHDataPeriodEndJahrByPeriod(oFFHFunctions.GetFFHDataPeriodNumber(_Year)) &
                                           " AND Flag_Zeitraum IN (1,-1)"

                Else
                    sSQL = "SELECT GUID_Bewertung,Bewertung,Wert,GUID_User FROM tblFFHBewertung " &
                                        "WHERE GUID_Ort=" & FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True) &
                                           " AND ID_Art=" & _ID_Art &
                                           " AND ID_KBS=" & Index &
                                           " AND Jahr=" & _Year &
                                           " AND NOT Flag_Zeitraum IN (1,-1)"
                End If

                ' If GetDataSet returns Nothing, the Tables access below throws, and the catch
                ' returns the defaults.
                oData = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

                ' Fields are copied only when exactly one row matches; zero or several rows leave
                ' the defaults. The GUID columns go through ToString, so a DBNull there becomes an
                ' empty string.
                If oData.Tables(0).Rows.Count = 1 Then
                    oRet.Bewertung = CInt(NZ(oData.Tables(0).Rows(0).Item("Bewertung"), 0))
                    oRet.GUID_Bewertung = CStr(NZ(oData.Tables(0).Rows(0).Item("GUID_Bewertung").ToString, ""))
                    oRet.Wert = CStr(NZ(oData.Tables(0).Rows(0).Item("Wert"), ""))
                    oRet.GUID_User = CStr(NZ(oData.Tables(0).Rows(0).Item("GUID_User").ToString, ""))
                End If

                Return oRet
            Catch ex As Exception
                Return oRet
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The enum value itself is used as ID_KBS. Only TotalRatingPeriod switches to the period end
    ''' year, and unlike TotalRating there is no Flag_Zeitraum filter.
    ''' </summary>
    ReadOnly Property SpecialRating(ByVal Type As clsFFHKBSParameters.eFFHKBSSpezialParameter) As String
        Get
            Dim sSQL As String
            Try
                Dim Jahr As Integer
                Select Case Type
                    Case clsFFHKBSParameters.eFFHKBSSpezialParameter.TotalRatingPeriod
                        Dim FFHFunctions As New BaseClasses.clsFunctions
                        Jahr = FFHFunctions.GetFFHDataPeriodEndJahrByPeriod(FFHFunctions.GetFFHDataPeriodNumber(_Year))
                    Case Else
                        Jahr = _Year
                End Select
                sSQL = "SELECT Bewertung FROM tblFFHBewertung " &
                                        "WHERE GUID_Ort=" & FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True) &
                                           " AND ID_Art=" & _ID_Art &
                                           " AND ID_KBS=" & CInt(Type) &
                                           " AND Jahr=" & Jahr


                ' A missing rating is returned as the string "0", just as in the catch, so the
                ' result is never empty.
                SpecialRating = CStr(NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0))
            Catch ex As Exception
                SpecialRating = CStr(0)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Uses the same year choice and filters as SpecialRating but returns the whole row, under the
    ''' same exactly-one-row rule as TotalRating_Bewertung.
    ''' </summary>
    ReadOnly Property SpecialRating_Bewertung(ByVal Type As clsFFHKBSParameters.eFFHKBSSpezialParameter) As clsFFHMonitoring.Bewertung
        Get
            Dim sSQL As String
            Dim oData As DataSet
            Dim oRet As New clsFFHMonitoring.Bewertung
            oRet.Bewertung = 0
            oRet.GUID_Bewertung = ""
            oRet.GUID_User = ""
            oRet.Wert = ""
            Try
                Dim Jahr As Integer
                Select Case Type
                    Case clsFFHKBSParameters.eFFHKBSSpezialParameter.TotalRatingPeriod
                        Dim FFHFunctions As New BaseClasses.clsFunctions
                        Jahr = FFHFunctions.GetFFHDataPeriodEndJahrByPeriod(FFHFunctions.GetFFHDataPeriodNumber(_Year))
                    Case Else
                        Jahr = _Year
                End Select
                sSQL = "SELECT GUID_Bewertung,Bewertung,Wert,GUID_User FROM tblFFHBewertung " &
                                        "WHERE GUID_Ort=" & FormatGUID(_GUIDOrt, _App.Database.OLEDBConnection, ",", True) &
                                           " AND ID_Art=" & _ID_Art &
                                           " AND ID_KBS=" & CInt(Type) &
                                           " AND Jahr=" & Jahr


                oData = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
                If oData.Tables(0).Rows.Count = 1 Then
                    oRet.Bewertung = CInt(NZ(oData.Tables(0).Rows(0).Item("Bewertung"), 0))
                    oRet.GUID_Bewertung = CStr(NZ(oData.Tables(0).Rows(0).Item("GUID_Bewertung").ToString, ""))
                    oRet.Wert = CStr(NZ(oData.Tables(0).Rows(0).Item("Wert"), ""))
                    oRet.GUID_User = CStr(NZ(oData.Tables(0).Rows(0).Item("GUID_User").ToString, ""))
                End If

                Return oRet
            Catch ex As Exception
                Return oRet
            End Try
        End Get
    End Property

    ''' <summary>
    ''' All keys start empty or zero, so the properties must be set before any query can match
    ''' stored data.
    ''' </summary>
    Sub New()
        _GUIDOrt = ""
        _Year = 0
        _ID_Art = 0
        _ID_Project = 1
        Call ClearObjects()
    End Sub

    ''' <summary>
    ''' Keeps the caller's application object instead of the one made by the field initializer. The
    ''' keys are assigned directly and bypass the setters, so ClearObjects is called once at the
    ''' end.
    ''' </summary>
    Sub New(ByVal Application As clsApplication, ByVal ID_Art As Integer, ByVal Year As Integer, ByVal GUID_Ort As String)
        _App = Application
        _GUIDOrt = GUID_Ort
        _Year = Year
        _ID_Art = ID_Art
        Call ClearObjects()
    End Sub

    ''' <summary>
    ''' Only the cached child objects are reset. The keys and the application object are left as
    ''' they are.
    ''' </summary>
    Private Sub ClearObjects()
        _KBSParameter = Nothing
        _Geometry = Nothing
        _KBSParameterPeriod = Nothing
        _ChildOrte = Nothing
    End Sub
End Class
