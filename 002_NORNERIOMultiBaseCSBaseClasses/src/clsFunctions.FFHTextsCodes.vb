' Texts and codes the FFH analyses of part 003 (ctlFFHAnalysis, ctlFFHAnalysisLRT) show: rating letters, reporting periods, BfN codes.

Partial Public Class clsFunctions

    ''' <summary>Letter of a rating as the rating classes show it: 1 A, 2 B, 3 C, anything else "-".</summary>
    Public Function GetFFHBewertungText(ByVal Bewertung As Integer) As String
        Select Case Bewertung
            Case 1 : Return "A"
            Case 2 : Return "B"
            Case 3 : Return "C"
            Case Else : Return "-"
        End Select
    End Function

    ''' <summary>Name of a conservation-status class in the ABC analysis: A, B, C, or "Ohne Angabe" for an unrated site.</summary>
    Public Function GetFFHRatingText(ByVal Rating As Integer) As String
        If Rating < 1 OrElse Rating > 3 Then Return "Ohne Angabe"
        Return GetFFHBewertungText(Rating)
    End Function

    ''' <summary>Years of reporting period Period, e.g. "2013-2018" for 4.</summary>
    Public Function GetFFHDataPeriodName(ByVal Period As Integer) As String
        Return GetFFHDataPeriodStartJahrByPeriod(Period) & "-" & GetFFHDataPeriodEndJahrByPeriod(Period)
    End Function

    ''' <summary>BfN code of a species (tblArten.BfN_Code), "" when it has none.</summary>
    Public Function GetFFHBFNArtCode(ByVal App As clsApplication, ByVal ID_Art As Integer) As String
        Return NZ(ScalarParam(App.Database.OLEDBConnection, App.Database.OLEDBTransaction, "SELECT BfN_Code FROM tblArten WHERE ID_Art={0}", ID_Art), "").ToString.Trim
    End Function

    ''' <summary>FFH code of a habitat type (tblFFHLRT.CodeFFH), "" when it has none.</summary>
    Public Function GetFFHBFNLRTCode(ByVal App As clsApplication, ByVal ID_LRT As Integer) As String
        Return NZ(ScalarParam(App.Database.OLEDBConnection, App.Database.OLEDBTransaction, "SELECT CodeFFH FROM tblFFHLRT WHERE ID_LRT={0}", ID_LRT), "").ToString.Trim
    End Function

End Class
