' Routes error and log queries to whichever exporter object matches the current export type in
' _Type. FFH check messages come from the four BfN monitoring XML exporters (single and bulk). Log
' items come from the six REST exporters. When _Type matches no case, or the matching exporter
' field is Nothing, a new empty list is returned instead of Nothing, so callers can iterate
' without null checks. The export GUID and the statistics log lines are read from _Export and
' ExportStat_Dataset.
Imports NORNERIO.Standard.Components
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Xml.Serialization
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Interfaces.clsExport_REST_Werbeo
Imports NetTopologySuite.Geometries

Partial Public Class clsExport

#Region "Export-Classes"

#End Region

#Region "Properties"

    ''' <summary>
    ''' Liste über die entstehenden FFH-Check-Log-Meldungen aus der Function clsFunctions.FFHCheck
    ''' </summary>
    Public ReadOnly Property FFHExportErrors() As List(Of BaseClasses.clsFunctions.udtCheckFFHItems)
        Get
            ' Only the BfN monitoring Arten and LRT types, in single and bulk form, carry FFH
            ' check results; every other export type falls through to Case Else.
            Select Case _Type
                Case clsEnums.eExportTypes.XML_BFN_Monitoring_Arten
                    If _Export_BFN_Monitoring_Arten Is Nothing Then Return New List(Of BaseClasses.clsFunctions.udtCheckFFHItems)
                    Return _Export_BFN_Monitoring_Arten.FFHExportErrors

                Case clsEnums.eExportTypes.XML_BFN_Monitoring_LRT
                    If _Export_BFN_Monitoring_LRT Is Nothing Then Return New List(Of BaseClasses.clsFunctions.udtCheckFFHItems)
                    Return _Export_BFN_Monitoring_LRT.FFHExportErrors

                Case clsEnums.eExportTypes.XML_BFN_Monitoring_Arten_Bulk
                    If _Export_BFN_Monitoring_Arten_Bulk Is Nothing Then Return New List(Of BaseClasses.clsFunctions.udtCheckFFHItems)
                    Return _Export_BFN_Monitoring_Arten_Bulk.FFHExportErrors

                Case clsEnums.eExportTypes.XML_BFN_Monitoring_LRT_Bulk
                    If _Export_BFN_Monitoring_LRT_Bulk Is Nothing Then Return New List(Of BaseClasses.clsFunctions.udtCheckFFHItems)
                    Return _Export_BFN_Monitoring_LRT_Bulk.FFHExportErrors

                Case Else
                    Return New List(Of BaseClasses.clsFunctions.udtCheckFFHItems)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern as FFHExportErrors, but for the six REST export types; an unmatched
    ''' type or an unset exporter yields an empty list, never Nothing.
    ''' </summary>
    Public ReadOnly Property ExportErrors() As List(Of clsLogItem)
        Get
            Select Case _Type

                Case clsEnums.eExportTypes.REST_Coleoweb
                    If _Export_REST_Coleoweb Is Nothing Then Return New List(Of clsLogItem)
                    Return _Export_REST_Coleoweb.ExportErrors

                Case clsEnums.eExportTypes.REST_Naturgucker
                    If _Export_REST_Naturgucker Is Nothing Then Return New List(Of clsLogItem)
                    Return _Export_REST_Naturgucker.ExportErrors

                Case clsEnums.eExportTypes.REST_Ornitho
                    If _Export_REST_Ornitho Is Nothing Then Return New List(Of clsLogItem)
                    Return _Export_REST_Ornitho.ExportErrors

                Case clsEnums.eExportTypes.REST_InSax
                    If _Export_REST_InSax Is Nothing Then Return New List(Of clsLogItem)
                    Return _Export_REST_InSax.ExportErrors

                Case clsEnums.eExportTypes.REST_Werbeo
                    If _Export_REST_Werbeo Is Nothing Then Return New List(Of clsLogItem)
                    Return _Export_REST_Werbeo.ExportErrors

                Case clsEnums.eExportTypes.REST_Batlas
                    If _Export_REST_Batlas Is Nothing Then Return New List(Of clsLogItem)
                    Return _Export_REST_Batlas.ExportErrors

                Case Else
                    Return New List(Of clsLogItem)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string when no export object exists, so callers test for "" rather than
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property GUID_Export() As String
        Get
            If _Export Is Nothing Then
                Return ""
            Else
                Return _Export.GUID_Export
            End If
        End Get
    End Property

    ''' <summary>
    ''' Das Statistik-Dataset in eine Liste übertragen
    ''' </summary>
    Public ReadOnly Property ExportStatLogs() As List(Of String)
        Get
            Dim DS As DataSet
            Dim ListOfLogs As New List(Of String)
            Dim Text As String = ""

            ' Any of three missing states gives an empty list: no dataset, a dataset without
            ' tables, or a first table without rows.
            DS = ExportStat_Dataset
            If DS Is Nothing Then Return ListOfLogs
            If DS.Tables.Count = 0 Then Return ListOfLogs
            If DS.Tables(0).Rows.Count = 0 Then Return ListOfLogs

            ' Only the first table is read; column 0 holds the main text, and column 1, when the
            ' table has it, holds an extra value joined to it.
            For Each DR As DataRow In DS.Tables(0).Rows
                Text = clsGlobalFunctions.NZ(DR(0), "").ToString.Trim

                ' For example, "Arten" and "12" become "Arten: 12", while an empty first column
                ' with "12" becomes "12". An empty second column leaves the first text alone; both
                ' values are trimmed after NZ substitutes "" as the default.
                If DR.Table.Columns.Count > 1 Then
                    If clsGlobalFunctions.NZ(DR(1), "").ToString.Trim <> "" Then
                        If Text.Trim <> "" Then
                            Text = Text & ": " & clsGlobalFunctions.NZ(DR(1), "").ToString.Trim
                        Else
                            Text = clsGlobalFunctions.NZ(DR(1), "").ToString.Trim
                        End If
                    End If
                End If

                ' A row whose columns are both empty still adds an empty string, so the list
                ' always has one entry per row.
                ListOfLogs.Add(Text)
            Next

            Return ListOfLogs

        End Get

    End Property

#End Region

End Class
