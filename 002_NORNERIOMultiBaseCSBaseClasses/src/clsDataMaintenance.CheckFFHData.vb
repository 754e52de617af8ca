' Holds two maintenance steps and a helper for FFH monitoring assessments.
' DoWork_CalculateRegionenBundesland hands the state-assignment recalculation to clsDatenRegionen.
' DoWork_CheckFFHData first queries assessment and LRT assessment rows whose typed value column is
' empty even though a grade or a raw value exists, and collects their GUIDs into two lists. It
' then loads each GUID through its business class and stores only the records that report changes.
' Both steps share the class's Progress dialog and LogAction event. Each step enables cancelling
' where it is supported and always disables it again in its Finally block.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsOracleHelper.Constants
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.GIS
Imports DevExpress.Utils
Imports System.Drawing
Imports System.Windows.Forms

Partial Public Class clsDataMaintenance

#Region "Properties"

#End Region

#Region "Functions"

#Region "Datenbestandsaktualisierung"

    ''' <summary>
    ''' Decides whether a change from ID_DataType_Old to ID_DataType_New is accepted. Two early
    ''' checks run before the grouped rules. For example, old 18 to new 4 returns True, but old 4 to
    ''' new 18 returns False, because old 4 accepts only 23 to 26. Old IDs not listed in the Select
    ''' Case, such as 6, return False unless one of the two early checks matched.
    ''' </summary>
    Private Function IsFFHDataTypeEqual(ByVal ID_DataType_Old As Integer, ByVal ID_DataType_New As Integer) As Boolean

        ' Identical IDs always pass, even for 22 or for IDs that no Case lists.
        If ID_DataType_Old = ID_DataType_New Then
            Return True
        End If

        ' A new value of 22 is accepted from any old type. Because of this check, old 22 to new 22
        ' never reaches the Case 22 branch, which therefore rejects only changes away from 22.
        If ID_DataType_New = 22 Then
            Return True
        End If

        ' Each old group accepts its own members plus 4, except old 4 itself. For example, old 2
        ' accepts 2, 4, 19 and 24, and old 21 accepts 4, 5, 21 and 26.
        Select Case ID_DataType_Old
            Case 1, 18, 23
                Select Case ID_DataType_New
                    Case 1, 4, 18, 23
                        Return True
                    Case Else
                        Return False
                End Select
            Case 2, 19, 24
                Select Case ID_DataType_New
                    Case 2, 4, 19, 24
                        Return True
                    Case Else
                        Return False
                End Select
            Case 3, 20, 25
                Select Case ID_DataType_New
                    Case 3, 4, 20, 25
                        Return True
                    Case Else
                        Return False
                End Select
            Case 4
                Select Case ID_DataType_New
                    Case 23, 24, 25, 26
                        Return True
                    Case Else
                        Return False
                End Select
            Case 5, 21, 26
                Select Case ID_DataType_New
                    Case 4, 5, 21, 26
                        Return True
                    Case Else
                        Return False
                End Select
            Case 22
                Return False
        End Select

        Return False

    End Function

    ''' <summary>
    ''' Always returns True when the calculation completes. Any failure is rethrown wrapped in a
    ''' German message with the original as inner exception.
    ''' </summary>
    Private Function DoWork_CalculateRegionenBundesland() As Boolean

        Try

            Dim DatenRegionen As New clsDatenRegionen(_App)

            With DatenRegionen

                .Modus = clsDatenRegionen.eModus.Bundesland
                ' The cancel flag is reset before the run, so a cancel left over from an earlier
                ' step does not stop this calculation.
                .CancelRequested = False
                .MaxDistance = 1000
                .IsShowProgress = True
                .CalculateDatenRegionen()

            End With

            Return True

        Catch ex As Exception
            Throw New Exception("Die Datenpflege zum Berechnen der Bundeslandzuordnung war nicht erfolgreich.", ex)
        Finally
            ' Finally runs after success and after an exception, so the shared Progress never
            ' stays cancellable and completion is logged in both cases.
            If Not Progress Is Nothing Then Progress.AllowCancel = False
            RaiseEvent LogAction("DoWork_CalculateRegionenBundesland: Fertiggestellt")
        End Try

    End Function

    ''' <summary>
    ''' Returns True when it completes and also when the user confirms a cancel. A failed query or
    ''' Store surfaces as a wrapped exception.
    ''' </summary>
    Private Function DoWork_CheckFFHData() As Boolean

        Dim ZaehlerGesamt As Integer = 0
        Dim ZaehlerRead As Integer = 0
        Dim SQL As String = ""
        Dim dsData As DataSet = Nothing
        Dim FFHIDListeBewertung As New List(Of String)
        Dim FFHIDListeLRTBewertung As New List(Of String)

        Try

            ' Returning here still runs Finally, so AllowCancel is reset and "Fertiggestellt" is
            ' logged even though no Start entry was written.
            If CancelRequested Then Return True
            If Not Progress Is Nothing Then Progress.AllowCancel = True
            RaiseEvent LogAction("DoWork_CheckFFHData: Start")

            '*** 1a. Prüfe Bewertungen ***

            SQL = "SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHBewertung" & vbNewLine &
                  "INNER JOIN tblFFHKBS" & vbNewLine &
                  "ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS" & vbNewLine &
                  "WHERE ID_DataType IN (2,3)" & vbNewLine &
                  "AND Wert_Double IS NULL" & vbNewLine &
                  "AND Bewertung IN (1,2,3)" & vbNewLine &
                  "AND (Grenze_A <> 0 OR Grenze_C <> 0)"
            ' This first query selects rows of data types 2 and 3 that have no Wert_Double,
            ' although Bewertung is 1 to 3 and at least one limit is nonzero.
            dsData = DataBase.GetDataset(SQL)
            For Each dRow As DataRow In dsData.Tables(0).Rows
                ' NZ turns a database null into an empty string before FormatGUID_Std. Each entry
                ' is therefore in the form later handed to the clsFFHBewertung constructor.
                FFHIDListeBewertung.Add(FormatGUID_Std(NZ(dRow("GUID_Bewertung"), "").ToString))
            Next

            SQL = "SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHBewertung" & vbNewLine &
                  "INNER JOIN tblFFHKBS" & vbNewLine &
                  "ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS" & vbNewLine &
                  "WHERE ID_DataType IN (1)" & vbNewLine &
                  "AND Wert_Long IS NULL" & vbNewLine &
                  "AND Bewertung IN (1,2,3)" & vbNewLine &
                  "AND (Grenze_A <> 0 OR Grenze_C <> 0)"
            ' This query applies the same test to data type 1, checking Wert_Long instead of
            ' Wert_Double.
            dsData = DataBase.GetDataset(SQL)
            For Each dRow As DataRow In dsData.Tables(0).Rows
                FFHIDListeBewertung.Add(FormatGUID_Std(NZ(dRow("GUID_Bewertung"), "").ToString))
            Next

            ' The text check is written per DBMS because each handles null and empty text
            ' differently. SQL Server casts Wert to VARCHAR(MAX) before ISNULL. Oracle treats an
            ' empty string as null, so it substitutes a single space and matches on that.
            Select Case DataBase.DBMS
                Case Enums.eDBMS.eSQLServer
                    SQL = "SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHBewertung" & vbNewLine &
                          "INNER JOIN tblFFHKBS" & vbNewLine &
                          "ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS" & vbNewLine &
                          "WHERE ID_DataType IN (5,21)" & vbNewLine &
                          "AND ISNULL(Wert_String,'')=''" & vbNewLine &
                          "AND ISNULL(CAST(Wert AS VARCHAR(MAX)),'') <> ''"
                Case Enums.eDBMS.eOracle
                    SQL = "SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHBewertung" & vbNewLine &
                          "INNER JOIN tblFFHKBS" & vbNewLine &
                          "ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS" & vbNewLine &
                          "WHERE ID_DataType IN (5,21)" & vbNewLine &
                          "AND NVL(Wert_String,' ')=' '" & vbNewLine &
                          "AND NOT Wert IS NULL"
                Case Enums.eDBMS.ePostGreSQL
                    SQL = "SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHBewertung" & vbNewLine &
                          "INNER JOIN tblFFHKBS" & vbNewLine &
                          "ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS" & vbNewLine &
                          "WHERE ID_DataType IN (5,21)" & vbNewLine &
                          "AND COALESCE(Wert_String,'')=''" & vbNewLine &
                          "AND COALESCE(Wert,'') <> ''"
                ' For any other DBMS the text check is skipped through the empty-SQL test below,
                ' and only the numeric checks run.
                Case Else
                    SQL = ""
            End Select
            If Not SQL.Trim = "" Then
                dsData = DataBase.GetDataset(SQL)
                For Each dRow As DataRow In dsData.Tables(0).Rows
                    FFHIDListeBewertung.Add(FormatGUID_Std(NZ(dRow("GUID_Bewertung"), "").ToString))
                Next
            End If

            '*** 1b. Prüfe LRT-Bewertungen ***

            SQL = "SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHLRTBewertung" & vbNewLine &
                  "INNER JOIN tblFFHKBSLRT" & vbNewLine &
                  "ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT" & vbNewLine &
                  "WHERE ID_DataType IN (2,3)" & vbNewLine &
                  "AND Wert_Double IS NULL" & vbNewLine &
                  "AND Bewertung IN (1,2,3)" & vbNewLine &
                  "AND (Grenze_A <> 0 OR Grenze_C <> 0)"
            ' The same three checks are repeated against the LRT tables, joined on ID_KBSLRT, and
            ' their GUIDs fill the separate LRT list.
            dsData = DataBase.GetDataset(SQL)
            For Each dRow As DataRow In dsData.Tables(0).Rows
                FFHIDListeLRTBewertung.Add(FormatGUID_Std(NZ(dRow("GUID_Bewertung"), "").ToString))
            Next

            SQL = "SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHLRTBewertung" & vbNewLine &
                  "INNER JOIN tblFFHKBSLRT" & vbNewLine &
                  "ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT" & vbNewLine &
                  "WHERE ID_DataType IN (1)" & vbNewLine &
                  "AND Wert_Long IS NULL" & vbNewLine &
                  "AND Bewertung IN (1,2,3)" & vbNewLine &
                  "AND (Grenze_A <> 0 OR Grenze_C <> 0)"
            dsData = DataBase.GetDataset(SQL)
            For Each dRow As DataRow In dsData.Tables(0).Rows
                FFHIDListeLRTBewertung.Add(FormatGUID_Std(NZ(dRow("GUID_Bewertung"), "").ToString))
            Next

            Select Case DataBase.DBMS
                Case Enums.eDBMS.eSQLServer
                    SQL = "SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHLRTBewertung" & vbNewLine &
                          "INNER JOIN tblFFHKBSLRT" & vbNewLine &
                          "ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT" & vbNewLine &
                          "WHERE ID_DataType IN (5,21)" & vbNewLine &
                          "AND ISNULL(Wert_String,'')=''" & vbNewLine &
                          "AND ISNULL(CAST(Wert AS VARCHAR(MAX)),'') <> ''"
                Case Enums.eDBMS.eOracle
                    SQL = "SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHLRTBewertung" & vbNewLine &
                          "INNER JOIN tblFFHKBSLRT" & vbNewLine &
                          "ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT" & vbNewLine &
                          "WHERE ID_DataType IN (5,21)" & vbNewLine &
                          "AND NVL(Wert_String,' ')=' '" & vbNewLine &
                          "AND NOT Wert IS NULL"
                Case Enums.eDBMS.ePostGreSQL
                    SQL = "SELECT GUID_Bewertung AS GUID_Bewertung FROM tblFFHLRTBewertung" & vbNewLine &
                          "INNER JOIN tblFFHKBSLRT" & vbNewLine &
                          "ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT" & vbNewLine &
                          "WHERE ID_DataType IN (5,21)" & vbNewLine &
                          "AND COALESCE(Wert_String,'')=''" & vbNewLine &
                          "AND COALESCE(Wert,'') <> ''"
                Case Else
                    SQL = ""
            End Select
            If Not SQL.Trim = "" Then
                dsData = DataBase.GetDataset(SQL)
                For Each dRow As DataRow In dsData.Tables(0).Rows
                    FFHIDListeLRTBewertung.Add(FormatGUID_Std(NZ(dRow("GUID_Bewertung"), "").ToString))
                Next
            End If

            '*** Bewertungen prüfen ***

            SetProgressData("FFH-Bewertungen werden geprüft... Bitte warten...", 0, FFHIDListeLRTBewertung.Count + FFHIDListeBewertung.Count, 0)
            ' The progress maximum set just above is the sum of both lists, so one bar covers this
            ' loop and the LRT loop.
            For Each strID As String In FFHIDListeBewertung
                ' Each GUID is loaded as a record. Store is called and the counter raised only
                ' when HasChanges is True, so records left unchanged are not written back.
                Dim FFHBewertung As New clsFFHBewertung(Application, strID)
                If FFHBewertung.HasChanges Then
                    ZaehlerGesamt += 1
                    FFHBewertung.Store()
                End If
                ' Cancel handling, yielding to the UI and footer text all require Progress.
                ' Without it, the loop runs to the end with no way to cancel.
                If Not Progress Is Nothing Then
                    If Progress.IsCancelClicked Then
                        ' Answering Yes returns at once; records already stored stay stored and
                        ' the remaining GUIDs are not processed. Answering No clears the flag so
                        ' the loop continues.
                        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            Return True
                        Else
                            Progress.IsCancelClicked = False
                        End If
                    End If
                    Progress?.PerformStep()
                    ZaehlerRead += 1
                    ' The counter is reset only after exceeding 100, so DoEvents runs once every
                    ' 101 items. This keeps the dialog repainting and lets cancel clicks register.
                    If ZaehlerRead > 100 Then
                        ZaehlerRead = 0
                        System.Windows.Forms.Application.DoEvents()
                    End If
                    ' Zero updates hide the footer. One update uses the singular text, and any
                    ' higher count uses the plural text with the number.
                    Select Case ZaehlerGesamt
                        Case 0
                            Progress.IsShowFooterText = False
                        Case 1
                            Progress.FooterText = "1 Element aktualisiert"
                            Progress.IsShowFooterText = True
                        Case Else
                            Progress.FooterText = ZaehlerGesamt & " Elemente aktualisiert"
                            Progress.IsShowFooterText = True
                    End Select
                End If
            Next

            '*** LRT-Bewertungen prüfen ***

            For Each strID As String In FFHIDListeLRTBewertung
                ' LRT records are processed in the same way. ZaehlerGesamt carries on from the
                ' first loop, so the footer and the final log show the total across both lists.
                Dim FFHLRTBewertung As New clsFFHLRTBewertung(Application, strID)
                If FFHLRTBewertung.HasChanges Then
                    ZaehlerGesamt += 1
                    FFHLRTBewertung.Store()
                End If
                If Not Progress Is Nothing Then
                    If Progress.IsCancelClicked Then
                        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            Return True
                        Else
                            Progress.IsCancelClicked = False
                        End If
                    End If
                    Progress?.PerformStep()
                    ZaehlerRead += 1
                    If ZaehlerRead > 100 Then
                        ZaehlerRead = 0
                        System.Windows.Forms.Application.DoEvents()
                    End If
                    Select Case ZaehlerGesamt
                        Case 0
                            Progress.IsShowFooterText = False
                        Case 1
                            Progress.FooterText = "1 Element aktualisiert"
                            Progress.IsShowFooterText = True
                        Case Else
                            Progress.FooterText = ZaehlerGesamt & " Elemente aktualisiert"
                            Progress.IsShowFooterText = True
                    End Select
                End If
            Next

            Return True

        Catch ex As Exception
            ' The original exception is kept as the inner exception under a German message naming
            ' this step.
            Throw New Exception("Die Datenpflege zum Prüfen der FFH-Monitoring Werte war nicht erfolgreich.", ex)
        Finally
            If Not Progress Is Nothing Then Progress.AllowCancel = False
            ' Finally logs the number of stored records whether the method finished, was cancelled
            ' or failed.
            If ZaehlerGesamt > 0 Then
                RaiseEvent LogAction("DoWork_CheckFFHData: Fertiggestellt: " & ZaehlerGesamt & " Elemente aktualisiert")
            Else
                RaiseEvent LogAction("DoWork_CheckFFHData: Fertiggestellt")
            End If
        End Try

    End Function

#End Region

#End Region

End Class
