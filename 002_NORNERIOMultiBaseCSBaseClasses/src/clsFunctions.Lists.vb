Partial Public Class clsFunctions

    ''' <summary>Text put literally into SQL that CommandParam formats: its braces doubled.</summary>
    Private Shared Function SqlLit(ByVal Text As String) As String
        Return Text.Replace("{", "{{").Replace("}", "}}")
    End Function

    ''' <summary>Comma list of the distinct integer values of the first column of SQL; Empty when there are none.</summary>
    Private Function IntegerListInSQL(ByVal App As clsApplication, ByVal SQL As String, ByVal Empty As String, ByVal ParamArray Values As Object()) As String
        If App.Database.OLEDBConnection Is Nothing Then Return Empty
        Dim oIDs As New List(Of String)
        Using oCmd As IDbCommand = CommandParam(App.Database.OLEDBConnection, App.Database.OLEDBTransaction, SQL, Values)
            Using oReader As IDataReader = oCmd.ExecuteReader()
                While oReader.Read()
                    If Not oReader.IsDBNull(0) Then
                        Dim s As String = CStr(CLng(oReader.GetValue(0)))
                        If Not oIDs.Contains(s) Then oIDs.Add(s)
                    End If
                End While
            End Using
        End Using
        Return If(oIDs.Count = 0, Empty, String.Join(",", oIDs))
    End Function

    ''' <summary>The species mapped to a subsystem (tblArtenIDMapping.ID_SubSystem) as a comma list for IN (...); "" when none.</summary>
    Public Function GetIDArtInSQLFromIDSubSystem(ByVal App As clsApplication, ByVal SubSystem As clsEnums.eSubSystem) As String
        Return IntegerListInSQL(App, "SELECT DISTINCT ID_Art FROM tblArtenIDMapping WHERE ID_SubSystem={0}", "", CInt(SubSystem))
    End Function

    ''' <summary>The species that have FFH assessment criteria (tblFFHKBS) as a comma list for IN (...); "0" when none.</summary>
    Public Function GetFFHIDsArtInSQL(ByVal App As clsApplication) As String
        Return IntegerListInSQL(App, "SELECT DISTINCT ID_Art FROM tblFFHKBS WHERE ID_Art > 0", "0")
    End Function

    ''' <summary>The species-list entries (ID_LRTArt) linked to a habitat-type assessment.</summary>
    Public Function GetFFHLRTBewertungArten(ByVal App As clsApplication, ByVal GUID_Bewertung As String) As List(Of Integer)
        Dim oList As New List(Of Integer)
        If GUID_Empty(GUID_Bewertung) Then Return oList
        Dim sIDs As String = IntegerListInSQL(App, "SELECT ID_LRTArt FROM tblFFHLRTBewertungArten WHERE GUID_Bewertung=" & SqlLit(FormatGUID(GUID_Bewertung, App.Database.OLEDBConnection, ",", True)), "")
        If sIDs <> "" Then oList.AddRange(sIDs.Split(","c).Select(Function(s) CInt(s)))
        Return oList
    End Function

    ''' <summary>Latitude and longitude of a WGS84 point as text in the given notation, "lat, lon".</summary>
    Public Function GetKoordinatenText(ByVal App As clsApplication, ByVal xWGS84 As Double, ByVal yWGS84 As Double, ByVal Notation As NORNERIO.Standard.GIS.clsFunctions.eNotationGeographischeKoordinaten, ByVal IsRoundSekunde As Boolean) As String
        Return NORNERIO.Standard.GIS.clsFunctions.Dezimalgrad2GradString(yWGS84, Notation, True, IsRoundSekunde) & ", " &
               NORNERIO.Standard.GIS.clsFunctions.Dezimalgrad2GradString(xWGS84, Notation, False, IsRoundSekunde)
    End Function

    ''' <summary>The name of a monitoring type (tblMonitoringTyp.MonitoringTyp); "" when unknown or without a session.</summary>
    Public Function GetMonitoringTypCaption(ByVal ID_MonitoringTyp As Integer) As String
        If App Is Nothing OrElse App.Database.OLEDBConnection Is Nothing OrElse ID_MonitoringTyp = 0 Then Return ""
        Return NZ(ScalarParam(App.Database.OLEDBConnection, App.Database.OLEDBTransaction, "SELECT MonitoringTyp FROM tblMonitoringTyp WHERE ID_MonitoringTyp={0}", ID_MonitoringTyp), "").ToString
    End Function

    ''' <summary>The module column (Modul_1 .. Modul_15 of the reference lists) of an add-in: BatBase 13, BirdBase 14; 0 (no module filter) for the others.</summary>
    Public Function Get_ID_Modul(ByVal ID_AddIn As clsEnums.eAddInType) As Integer
        Select Case ID_AddIn
            Case clsEnums.eAddInType.BatBase : Return 13
            Case clsEnums.eAddInType.Birdbase : Return 14
            Case Else : Return 0
        End Select
    End Function

End Class
