Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsImport

    ''' <summary>
    ''' Rückgabe zu den Importdetails
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImportStatDetails_Dataset As DataSet
        Get
            ' The DataSet is rebuilt from the current statistics on every read. Changes made
            ' to a returned DataSet do not flow back into the importer.
            Dim Result As New DataSet
            Dim DT As New DataTable
            Dim DC As DataColumn
            Dim DR As DataRow

            Select Case Type

                ' These three types read the Informations list straight from the MultiBaseCS
                ' importer. ImportStat has no case for them and would return an empty
                ' statistic, which would leave the table without rows.
                Case eImportTypes.MBCS_File, eImportTypes.MBCS_UDL, eImportTypes.MBCS_Online
                    'Global-Informationen
                    DC = New DataColumn("Information", System.Type.GetType("System.String"))
                    ' The column is added even when the importer is missing or has no
                    ' informations. The result is then a one-column table with zero rows.
                    DT.Columns.Add(DC)


                    If _Import_MBCS_MultiBaseCS IsNot Nothing Then
                        If _Import_MBCS_MultiBaseCS.Informations.Count > 0 Then

                            For Each S As String In _Import_MBCS_MultiBaseCS.Informations
                                DR = DT.Rows.Add()
                                With DR
                                    .Item("Information") = S
                                End With
                            Next
                        End If
                    End If


                ' The column layout depends on which lists hold entries. With extended
                ' information the table gets Referenz and Information. With only global
                ' information it gets just Information. With both lists empty it has no
                ' columns and no rows at all.
                Case eImportTypes.XML_FFH_Monitoring
                    'Referenzen
                    If ImportStat.ExtendedInformation.Count > 0 Then
                        DC = New DataColumn("Referenz", System.Type.GetType("System.String"))
                        DT.Columns.Add(DC)

                        DC = New DataColumn("Information", System.Type.GetType("System.String"))
                        DT.Columns.Add(DC)
                    Else
                        If ImportStat.Information.Count > 0 Then
                            DC = New DataColumn("Information", System.Type.GetType("System.String"))
                            DT.Columns.Add(DC)
                        End If
                    End If

                    'Global-Informationen
                    If ImportStat.Information.Count > 0 Then
                        ' Global information is added first and in sorted order, before any
                        ' reference rows.
                        For Each S As String In ImportStat.Information_Sorted
                            DR = DT.Rows.Add()
                            ' The Referenz column exists only in the two-column layout. There,
                            ' global rows are tagged with the text "Information" so they can
                            ' be told apart from rows that carry a real reference.
                            If DT.Columns.Contains("Referenz") Then
                                DR.Item("Referenz") = "Information"
                            End If
                            DR.Item("Information") = S
                        Next
                    End If

                    'Informationen zu den Referenzen
                    If ImportStat.ExtendedInformation.Count > 0 Then
                        ' The Referenz column written below always exists here, because the
                        ' same Count check above created it. Global rows are already in the
                        ' table, so reference rows always follow them.
                        For Each EI As clsImportStat.udtExtenedInformation In ImportStat.ExtendedInformation
                            DR = DT.Rows.Add()
                            With DR
                                .Item("Referenz") = EI.Referenz
                                .Item("Information") = EI.Information
                            End With
                        Next
                    End If

                ' All other types use a single Information column, including Tables and
                ' the types that have no case in ImportStat. Here the list is taken in stored
                ' order, unlike the sorted order used for FFH_Monitoring. When nothing is
                ' present, the table keeps its column and has no rows.
                Case Else
                    DC = New DataColumn("Information", System.Type.GetType("System.String"))
                    DT.Columns.Add(DC)

                    If ImportStat.Information.Count > 0 Then
                        For Each S As String In ImportStat.Information

                            DR = DT.Rows.Add()
                            With DR
                                .Item("Information") = S
                            End With

                        Next
                    End If
            End Select

            ' The DataSet always holds exactly this one table, whatever Type is. Callers can
            ' rely on Tables(0) existing even when it is empty.
            Result.Tables.Add(DT)

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The counts of the current statistic, one row per count: Bezeichnung and Wert.
    ''' </summary>
    Public ReadOnly Property ImportStat_Dataset As DataSet
        Get
            Dim Result As New DataSet
            Dim DT As DataTable = Result.Tables.Add()
            DT.Columns.Add("Bezeichnung", GetType(String))
            DT.Columns.Add("Wert", GetType(String))
            DT.Rows.Add("Zu verarbeiten", CStr(ImportStat.NumToWork))
            DT.Rows.Add("Verarbeitet", CStr(ImportStat.NumDone))
            DT.Rows.Add("Importiert", CStr(ImportStat.NumImported))
            DT.Rows.Add("Nicht importiert", CStr(ImportStat.NumNotImported))
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Statistik
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ImportStat As clsImportStat
        Get

            ' Each type maps to exactly one importer field. A missing importer yields an empty
            ' statistic instead of Nothing.
            Select Case Type

                ' set aside: clsImport_Biofliege not in the build: Case eImportTypes.Biofliege
                    ' If _Import_Biofliege Is Nothing Then
                        ' ' While the importer is missing, every call builds a fresh
                        ' ' clsImportStat. Anything written to the returned object is lost, and
                        ' ' two calls never return the same instance.
                        ' Return New clsImportStat
                    ' End If
                    ' Return _Import_Biofliege.ImportStat

                ' set aside: clsImport_FFH_Monitoring_MDB not in the build: Case eImportTypes.FFH_Monitoring_MDB
                    ' If _Import_FFH_Monitoring_MDB Is Nothing Then
                        ' Return New clsImportStat
                    ' End If
                    ' Return _Import_FFH_Monitoring_MDB.ImportStat

                Case eImportTypes.XML_FlorWin
                    If _Import_FlorWin Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_FlorWin.ImportStat

                Case clsEnums.eImportTypes.XML_FFH_Monitoring
                    If _Import_FFH_Monitoring Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_FFH_Monitoring.ImportStat

                ' set aside: clsImport_MBFiles not in the build: Case eImportTypes.MBFiles
                    ' If _Import_MBFiles Is Nothing Then
                        ' Return New clsImportStat
                    ' End If
                    ' Return _Import_MBFiles.ImportStat

                Case eImportTypes.Shape_Orte
                    If _Import_Shape_Orte Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_Shape_Orte.ImportStat

                Case eImportTypes.XML_FloraMV
                    If _Import_FloraMV Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_FloraMV.ImportStat

                ' Both Excel observation types use the single _Import_Excel_Beobachtungen
                ' importer.
                Case eImportTypes.Excel_Beobachtungen ' set aside: eImportTypes declares no Files_Excel_Beobachtungen_Umwelt: , eImportTypes.Files_Excel_Beobachtungen_Umwelt
                    If _Import_Excel_Beobachtungen Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_Excel_Beobachtungen.ImportStat

                Case eImportTypes.Excel_Orte
                    If _Import_Excel_Orte Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_Excel_Orte.ImportStat

                ' set aside: clsImport_FischartenKataster not in the build: Case eImportTypes.FischartenKataster
                    ' If _Import_FischartenKataster Is Nothing Then
                        ' Return New clsImportStat
                    ' End If
                    ' Return _Import_FischartenKataster.ImportStat

                Case eImportTypes.Excel_BatBase
                    If _Import_Excel_BatBase Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_Excel_BatBase.ImportStat

                ' set aside: clsImport_Images not in the build: Case eImportTypes.Images
                    ' If _Import_Images Is Nothing Then
                        ' Return New clsImportStat
                    ' End If
                    ' Return _Import_Images.ImportStat

                Case eImportTypes.MBREF_Referenzlistenupdate
                    If _Import_MBRef Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_MBRef.ImportStat

                Case eImportTypes.WinArt
                    If _Import_WinArt Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_WinArt.ImportStat

                ' set aside: clsImport_Insectis not in the build: Case eImportTypes.Insectis
                    ' If _Import_Insectis Is Nothing Then
                        ' Return New clsImportStat
                    ' End If
                    ' Return _Import_Insectis.ImportStat

                Case eImportTypes.REST_Naturgucker
                    If _Import_REST_Naturgucker Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_REST_Naturgucker.ImportStat

                Case eImportTypes.REST_Artenfinder
                    If _Import_REST_Artenfinder Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_REST_Artenfinder.ImportStat

                Case eImportTypes.REST_Werbeo
                    If _Import_REST_Werbeo Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_REST_Werbeo.ImportStat

                Case eImportTypes.REST_InSax
                    If _Import_REST_InSax Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_REST_InSax.ImportStat

                Case eImportTypes.MBCS_Cloud
                    If _Import_Cloud Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_Cloud.ImportStat

                ' Rest_Ornitho and WinART_Observations both use the _Import_REST_Ornitho
                ' importer, so both types show the same statistic object.
                Case eImportTypes.REST_Ornitho, eImportTypes.WinArt
                    If _Import_REST_Ornitho Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_REST_Ornitho.ImportStat

                Case eImportTypes.FILE_Beobachtungen
                    If _Import_File_Beobachtungen Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_File_Beobachtungen.ImportStat

                Case eImportTypes.DarwinCore
                    If _Import_DarwinCore Is Nothing Then
                        Return New clsImportStat
                    End If
                    Return _Import_DarwinCore.ImportStat

            End Select

            ' Types without a case above end up here with an empty statistic rather than
            ' Nothing. These include the three MultiBaseCS types and Tables. Callers can
            ' therefore read Information and ExtendedInformation without a null check.
            Return New clsImportStat
        End Get
    End Property

    ''' <summary>
    ''' Arbeitsstatus des Imports
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WorkState As clsEnums.eImportState
        Get

            ' Returns NoImport both when the matching importer has not been created and when
            ' the type has no case here.
            Select Case Type


                ' set aside: clsImport_Biofliege not in the build: Case eImportTypes.Biofliege
                    ' If _Import_Biofliege Is Nothing Then
                        ' Return clsEnums.eImportState.NoImport
                    ' End If
                    ' Return _Import_Biofliege.WorkState

                ' set aside: clsImport_FFH_Monitoring_MDB not in the build: Case eImportTypes.FFH_Monitoring_MDB
                    ' If _Import_FFH_Monitoring_MDB Is Nothing Then
                        ' Return clsEnums.eImportState.NoImport
                    ' End If
                    ' Return _Import_FFH_Monitoring_MDB.WorkState

                ' Rest_Ornitho is handled here and WinART_Observations further down. Both read
                ' the same _Import_REST_Ornitho instance, so the two types always report one
                ' shared state.
                Case eImportTypes.REST_Ornitho
                    If _Import_REST_Ornitho Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_REST_Ornitho.WorkState

                Case eImportTypes.XML_FlorWin
                    If _Import_FlorWin Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_FlorWin.WorkState

                Case clsEnums.eImportTypes.XML_FFH_Monitoring
                    If _Import_FFH_Monitoring Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_FFH_Monitoring.WorkState

                ' set aside: clsImport_MBFiles not in the build: Case eImportTypes.MBFiles
                    ' If _Import_MBFiles Is Nothing Then
                        ' Return clsEnums.eImportState.NoImport
                    ' End If
                    ' Return _Import_MBFiles.WorkState

                Case eImportTypes.Shape_Orte
                    If _Import_Shape_Orte Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_Shape_Orte.WorkState

                Case eImportTypes.XML_FloraMV
                    If _Import_FloraMV Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_FloraMV.WorkState

                Case eImportTypes.Excel_Beobachtungen ' set aside: eImportTypes declares no Files_Excel_Beobachtungen_Umwelt: , eImportTypes.Files_Excel_Beobachtungen_Umwelt
                    If _Import_Excel_Beobachtungen Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_Excel_Beobachtungen.WorkState

                Case eImportTypes.Excel_Orte
                    If _Import_Excel_Orte Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_Excel_Orte.WorkState

                ' set aside: clsImport_FischartenKataster not in the build: Case eImportTypes.FischartenKataster
                    ' If _Import_FischartenKataster Is Nothing Then
                        ' Return clsEnums.eImportState.NoImport
                    ' End If
                    ' Return _Import_FischartenKataster.WorkState

                Case eImportTypes.Excel_BatBase
                    If _Import_Excel_BatBase Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_Excel_BatBase.WorkState

                ' All three MultiBaseCS types read one shared importer.
                Case eImportTypes.MBCS_File, eImportTypes.MBCS_UDL, eImportTypes.MBCS_Online
                    If _Import_MBCS_MultiBaseCS Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_MBCS_MultiBaseCS.WorkState

                ' set aside: clsImport_Images not in the build: Case eImportTypes.Images
                    ' If _Import_Images Is Nothing Then
                        ' Return clsEnums.eImportState.NoImport
                    ' End If
                    ' Return _Import_Images.WorkState

                Case eImportTypes.MBREF_Referenzlistenupdate
                    If _Import_MBRef Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_MBRef.WorkState

                Case eImportTypes.WinArt
                    If _Import_WinArt Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_WinArt.WorkState

                ' set aside: clsImport_Insectis not in the build: Case eImportTypes.Insectis
                    ' If _Import_Insectis Is Nothing Then
                        ' Return clsEnums.eImportState.NoImport
                    ' End If
                    ' Return _Import_Insectis.WorkState

                Case eImportTypes.MBCS_Cloud
                    If _Import_Cloud Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_Cloud.WorkState

                Case eImportTypes.REST_Naturgucker
                    If _Import_REST_Naturgucker Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_REST_Naturgucker.WorkState

                Case eImportTypes.REST_Artenfinder
                    If _Import_REST_Artenfinder Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_REST_Artenfinder.WorkState

                Case eImportTypes.REST_Werbeo
                    If _Import_REST_Werbeo Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_REST_Werbeo.WorkState

                Case eImportTypes.REST_InSax
                    If _Import_REST_InSax Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_REST_InSax.WorkState


                Case eImportTypes.WinArt
                    If _Import_REST_Ornitho Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_REST_Ornitho.WorkState

                ' Tables reports its state through _Import_Table. ImportStat has no case
                ' for this type, so its statistic is always empty.
                Case eImportTypes.Tables
                    If _Import_Table Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_Table.WorkState

                Case eImportTypes.FILE_Beobachtungen
                    If _Import_File_Beobachtungen Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_File_Beobachtungen.WorkState

                Case eImportTypes.DarwinCore
                    If _Import_DarwinCore Is Nothing Then
                        Return clsEnums.eImportState.NoImport
                    End If
                    Return _Import_DarwinCore.WorkState


            End Select

            ' Reached only by types that have no case above.
            Return clsEnums.eImportState.NoImport
        End Get
        Set(value As clsEnums.eImportState)

            ' Setting is silently ignored when the matching importer has not been created yet
            ' or the type has no case here. No exception is raised and the value is not kept,
            ' so the getter still reports NoImport afterwards.
            Select Case Type

                ' set aside: clsImport_Biofliege not in the build: Case eImportTypes.Biofliege
                    ' If _Import_Biofliege IsNot Nothing Then
                        ' _Import_Biofliege.WorkState = value
                    ' End If

                ' set aside: clsImport_FFH_Monitoring_MDB not in the build: Case eImportTypes.FFH_Monitoring_MDB
                    ' If _Import_FFH_Monitoring_MDB IsNot Nothing Then
                        ' _Import_FFH_Monitoring_MDB.WorkState = value
                    ' End If

                Case eImportTypes.REST_Ornitho
                    If _Import_REST_Ornitho IsNot Nothing Then
                        _Import_REST_Ornitho.WorkState = value
                    End If

                Case eImportTypes.XML_FlorWin
                    If _Import_FlorWin IsNot Nothing Then
                        _Import_FlorWin.WorkState = value
                    End If

                Case clsEnums.eImportTypes.XML_FFH_Monitoring
                    If _Import_FFH_Monitoring IsNot Nothing Then
                        _Import_FFH_Monitoring.WorkState = value
                    End If

                ' set aside: clsImport_MBFiles not in the build: Case eImportTypes.MBFiles
                    ' If _Import_MBFiles IsNot Nothing Then
                        ' _Import_MBFiles.WorkState = value
                    ' End If

                Case eImportTypes.Shape_Orte
                    If _Import_Shape_Orte IsNot Nothing Then
                        _Import_Shape_Orte.WorkState = value
                    End If

                Case eImportTypes.XML_FloraMV
                    If _Import_FloraMV IsNot Nothing Then
                        _Import_FloraMV.WorkState = value
                    End If

                Case eImportTypes.Excel_Beobachtungen
                    If _Import_Excel_Beobachtungen IsNot Nothing Then
                        _Import_Excel_Beobachtungen.WorkState = value
                    End If

                Case eImportTypes.Excel_Orte
                    If _Import_Excel_Orte IsNot Nothing Then
                        _Import_Excel_Orte.WorkState = value
                    End If

                ' set aside: clsImport_FischartenKataster not in the build: Case eImportTypes.FischartenKataster
                    ' If _Import_FischartenKataster IsNot Nothing Then
                        ' _Import_FischartenKataster.WorkState = value
                    ' End If

                Case eImportTypes.Excel_BatBase
                    If _Import_Excel_BatBase IsNot Nothing Then
                        _Import_Excel_BatBase.WorkState = value
                    End If

                ' These three MultiBaseCS types are separate cases with identical bodies that
                ' all write the one shared importer, matching the combined case in the getter.
                ' A change to one of them has to be made to all three.
                Case eImportTypes.MBCS_File
                    If _Import_MBCS_MultiBaseCS IsNot Nothing Then
                        _Import_MBCS_MultiBaseCS.WorkState = value
                    End If
                Case eImportTypes.MBCS_UDL
                    If _Import_MBCS_MultiBaseCS IsNot Nothing Then
                        _Import_MBCS_MultiBaseCS.WorkState = value
                    End If
                Case eImportTypes.MBCS_Online
                    If _Import_MBCS_MultiBaseCS IsNot Nothing Then
                        _Import_MBCS_MultiBaseCS.WorkState = value
                    End If
                ' set aside: clsImport_Images not in the build: Case eImportTypes.Images
                    ' If _Import_Images IsNot Nothing Then
                        ' _Import_Images.WorkState = value
                    ' End If

                ' Shares the importer with Files_Excel_Beobachtungen, so setting either type
                ' changes the same state.
                ' set aside: clsImport_Excel_Beobachtungen not in the build: Case eImportTypes.Files_Excel_Beobachtungen_Umwelt
                    ' If _Import_Excel_Beobachtungen IsNot Nothing Then
                        ' _Import_Excel_Beobachtungen.WorkState = value
                    ' End If
                Case eImportTypes.MBREF_Referenzlistenupdate
                    If _Import_MBRef IsNot Nothing Then
                        _Import_MBRef.WorkState = value
                    End If
                Case eImportTypes.WinArt
                    If _Import_WinArt IsNot Nothing Then
                        _Import_WinArt.WorkState = value
                    End If

                ' set aside: clsImport_Insectis not in the build: Case eImportTypes.Insectis
                    ' If _Import_Insectis IsNot Nothing Then
                        ' _Import_Insectis.WorkState = value
                    ' End If

                Case eImportTypes.MBCS_Cloud
                    If _Import_Cloud IsNot Nothing Then
                        _Import_Cloud.WorkState = value
                    End If

                Case eImportTypes.REST_Naturgucker
                    If _Import_REST_Naturgucker IsNot Nothing Then
                        _Import_REST_Naturgucker.WorkState = value
                    End If

                Case eImportTypes.REST_Artenfinder
                    If _Import_REST_Artenfinder IsNot Nothing Then
                        _Import_REST_Artenfinder.WorkState = value
                    End If

                Case eImportTypes.REST_Werbeo
                    If _Import_REST_Werbeo IsNot Nothing Then
                        _Import_REST_Werbeo.WorkState = value
                    End If

                Case eImportTypes.REST_InSax
                    If _Import_REST_InSax IsNot Nothing Then
                        _Import_REST_InSax.WorkState = value
                    End If

                ' Writes the same importer as the Rest_Ornitho case above.
                Case eImportTypes.WinArt
                    If _Import_REST_Ornitho IsNot Nothing Then
                        _Import_REST_Ornitho.WorkState = value
                    End If

                Case eImportTypes.Tables
                    If _Import_Table IsNot Nothing Then
                        _Import_Table.WorkState = value
                    End If

                Case eImportTypes.FILE_Beobachtungen
                    If _Import_File_Beobachtungen IsNot Nothing Then
                        _Import_File_Beobachtungen.WorkState = value
                    End If

                Case eImportTypes.DarwinCore
                    If _Import_DarwinCore IsNot Nothing Then
                        _Import_DarwinCore.WorkState = value
                    End If
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Anzahl der zu bearbeitenden Puffer
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property NumToWork As Integer
        Get

            ' Zero stands for a missing importer or a type without a case. The MultiBaseCS
            ' types always land in Case Else and report 0. A caller dividing NumWorkDone by
            ' this value must guard against zero.
            Select Case Type

                ' set aside: clsImport_Biofliege not in the build: Case eImportTypes.Biofliege
                    ' If _Import_Biofliege Is Nothing Then
                        ' Return 0
                    ' End If
                    ' Return _Import_Biofliege.NumToWork

                ' set aside: clsImport_FFH_Monitoring_MDB not in the build: Case eImportTypes.FFH_Monitoring_MDB
                    ' If _Import_FFH_Monitoring_MDB Is Nothing Then
                        ' Return 0
                    ' End If
                    ' Return _Import_FFH_Monitoring_MDB.NumToWork

                Case eImportTypes.XML_FlorWin
                    If _Import_FlorWin Is Nothing Then
                        Return 0
                    End If
                    Return _Import_FlorWin.NumToWork

                Case clsEnums.eImportTypes.XML_FFH_Monitoring
                    If _Import_FFH_Monitoring Is Nothing Then
                        Return 0
                    End If
                    Return _Import_FFH_Monitoring.NumToWork

                ' set aside: clsImport_MBFiles not in the build: Case eImportTypes.MBFiles
                    ' If _Import_MBFiles Is Nothing Then
                        ' Return 0
                    ' End If
                    ' Return _Import_MBFiles.NumToWork

                Case eImportTypes.Shape_Orte
                    If _Import_Shape_Orte Is Nothing Then
                        Return 0
                    End If
                    Return _Import_Shape_Orte.NumToWork

                Case eImportTypes.XML_FloraMV
                    If _Import_FloraMV Is Nothing Then
                        Return 0
                    End If
                    Return _Import_FloraMV.NumToWork

                Case eImportTypes.Excel_Beobachtungen ' set aside: eImportTypes declares no Files_Excel_Beobachtungen_Umwelt: , eImportTypes.Files_Excel_Beobachtungen_Umwelt
                    If _Import_Excel_Beobachtungen Is Nothing Then
                        Return 0
                    End If
                    Return _Import_Excel_Beobachtungen.NumToWork

                Case eImportTypes.Excel_Orte
                    If _Import_Excel_Orte Is Nothing Then
                        Return 0
                    End If
                    Return _Import_Excel_Orte.NumToWork

                ' set aside: clsImport_FischartenKataster not in the build: Case eImportTypes.FischartenKataster
                    ' If _Import_FischartenKataster Is Nothing Then
                        ' Return 0
                    ' End If
                    ' Return _Import_FischartenKataster.NumToWork

                Case eImportTypes.Excel_BatBase
                    If _Import_Excel_BatBase Is Nothing Then
                        Return 0
                    End If
                    Return _Import_Excel_BatBase.NumToWork

                ' set aside: clsImport_Images not in the build: Case eImportTypes.Images
                    ' If _Import_Images Is Nothing Then
                        ' Return 0
                    ' End If
                    ' Return _Import_Images.NumToWork

                Case eImportTypes.MBREF_Referenzlistenupdate
                    If _Import_MBRef Is Nothing Then
                        Return 0
                    End If
                    Return _Import_MBRef.NumToWork

                Case eImportTypes.WinArt
                    If _Import_WinArt Is Nothing Then
                        Return 0
                    End If
                    Return _Import_WinArt.NumToWork

                ' set aside: clsImport_Insectis not in the build: Case eImportTypes.Insectis
                    ' If _Import_Insectis Is Nothing Then
                        ' Return 0
                    ' End If
                    ' Return _Import_Insectis.NumToWork

                Case eImportTypes.REST_Naturgucker
                    If _Import_REST_Naturgucker Is Nothing Then
                        Return 0
                    End If
                    Return _Import_REST_Naturgucker.NumToWork

                Case eImportTypes.REST_Artenfinder
                    If _Import_REST_Artenfinder Is Nothing Then
                        Return 0
                    End If
                    Return _Import_REST_Artenfinder.NumToWork

                Case eImportTypes.REST_Werbeo
                    If _Import_REST_Werbeo Is Nothing Then
                        Return 0
                    End If
                    Return _Import_REST_Werbeo.NumToWork

                Case eImportTypes.REST_InSax
                    If _Import_REST_InSax Is Nothing Then
                        Return 0
                    End If
                    Return _Import_REST_InSax.NumToWork

                Case eImportTypes.MBCS_Cloud
                    If _Import_Cloud Is Nothing Then
                        Return 0
                    End If
                    Return _Import_Cloud.NumToWork


                Case eImportTypes.WinArt, eImportTypes.REST_Ornitho
                    If _Import_REST_Ornitho Is Nothing Then
                        Return 0
                    End If
                    Return _Import_REST_Ornitho.NumToWork

                Case eImportTypes.Tables
                    If _Import_Table Is Nothing Then
                        Return 0
                    End If
                    Return _Import_Table.NumToWork

                Case eImportTypes.FILE_Beobachtungen
                    If _Import_File_Beobachtungen Is Nothing Then
                        Return 0
                    End If
                    Return _Import_File_Beobachtungen.NumToWork

                Case eImportTypes.DarwinCore
                    If _Import_DarwinCore Is Nothing Then
                        Return 0
                    End If
                    Return _Import_DarwinCore.NumToWork

                ' Covers every type without a case here, including the MultiBaseCS types.
                Case Else
                    Return 0

            End Select

        End Get
    End Property


    ''' <summary>
    ''' Anzahl der Puffer, welche bereits abgearbeitet sind
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property NumWorkDone As Integer
        Get

            ' Follows the same rules as NumToWork: 0 when the importer is missing or the type
            ' has no case. Types that share an importer report the same count.
            Select Case Type

                ' set aside: clsImport_Biofliege not in the build: Case eImportTypes.Biofliege
                    ' If _Import_Biofliege Is Nothing Then
                        ' Return 0
                    ' End If
                    ' Return _Import_Biofliege.NumWorkDone


                ' set aside: clsImport_FFH_Monitoring_MDB not in the build: Case eImportTypes.FFH_Monitoring_MDB
                    ' If _Import_FFH_Monitoring_MDB Is Nothing Then
                        ' Return 0
                    ' End If
                    ' Return _Import_FFH_Monitoring_MDB.NumWorkDone


                Case eImportTypes.XML_FlorWin
                    If _Import_FlorWin Is Nothing Then
                        Return 0
                    End If
                    Return _Import_FlorWin.NumWorkDone

                Case clsEnums.eImportTypes.XML_FFH_Monitoring
                    If _Import_FFH_Monitoring Is Nothing Then
                        Return 0
                    End If
                    Return _Import_FFH_Monitoring.NumWorkDone

                ' set aside: clsImport_MBFiles not in the build: Case eImportTypes.MBFiles
                    ' If _Import_MBFiles Is Nothing Then
                        ' Return 0
                    ' End If
                    ' Return _Import_MBFiles.NumWorkDone

                Case eImportTypes.Shape_Orte
                    If _Import_Shape_Orte Is Nothing Then
                        Return 0
                    End If
                    Return _Import_Shape_Orte.NumWorkDone

                Case eImportTypes.XML_FloraMV
                    If _Import_FloraMV Is Nothing Then
                        Return 0
                    End If
                    Return _Import_FloraMV.NumWorkDone

                Case eImportTypes.Excel_Orte
                    If _Import_Excel_Orte Is Nothing Then
                        Return 0
                    End If
                    Return _Import_Excel_Orte.NumWorkDone

                ' This case and the next one read the same importer. They are handled
                ' separately but return identical values.
                Case eImportTypes.Excel_Beobachtungen
                    If _Import_Excel_Beobachtungen Is Nothing Then
                        Return 0
                    End If
                    Return _Import_Excel_Beobachtungen.NumWorkDone

                ' set aside: clsImport_Excel_Beobachtungen not in the build: Case eImportTypes.Files_Excel_Beobachtungen_Umwelt
                    ' If _Import_Excel_Beobachtungen Is Nothing Then
                        ' Return 0
                    ' End If
                    ' Return _Import_Excel_Beobachtungen.NumWorkDone

                ' set aside: clsImport_FischartenKataster not in the build: Case eImportTypes.FischartenKataster
                    ' If _Import_FischartenKataster Is Nothing Then
                        ' Return 0
                    ' End If
                    ' Return _Import_FischartenKataster.NumWorkDone

                Case eImportTypes.Excel_BatBase
                    If _Import_Excel_BatBase Is Nothing Then
                        Return 0
                    End If
                    Return _Import_Excel_BatBase.NumWorkDone

                ' set aside: clsImport_Images not in the build: Case eImportTypes.Images
                    ' If _Import_Images Is Nothing Then
                        ' Return 0
                    ' End If
                    ' Return _Import_Images.NumWorkDone

                Case eImportTypes.MBREF_Referenzlistenupdate
                    If _Import_MBRef Is Nothing Then
                        Return 0
                    End If
                    Return _Import_MBRef.NumWorkDone

                Case eImportTypes.WinArt
                    If _Import_WinArt Is Nothing Then
                        Return 0
                    End If
                    Return _Import_WinArt.NumWorkDone

                ' set aside: clsImport_Insectis not in the build: Case eImportTypes.Insectis
                    ' If _Import_Insectis Is Nothing Then
                        ' Return 0
                    ' End If
                    ' Return _Import_Insectis.NumWorkDone

                Case eImportTypes.REST_Naturgucker
                    If _Import_REST_Naturgucker Is Nothing Then
                        Return 0
                    End If
                    Return _Import_REST_Naturgucker.NumWorkDone

                Case eImportTypes.REST_Artenfinder
                    If _Import_REST_Artenfinder Is Nothing Then
                        Return 0
                    End If
                    Return _Import_REST_Artenfinder.NumWorkDone

                Case eImportTypes.REST_Werbeo
                    If _Import_REST_Werbeo Is Nothing Then
                        Return 0
                    End If
                    Return _Import_REST_Werbeo.NumWorkDone

                Case eImportTypes.REST_InSax
                    If _Import_REST_InSax Is Nothing Then
                        Return 0
                    End If
                    Return _Import_REST_InSax.NumWorkDone

                Case eImportTypes.WinArt, eImportTypes.REST_Ornitho
                    If _Import_REST_Ornitho Is Nothing Then
                        Return 0
                    End If
                    Return _Import_REST_Ornitho.NumWorkDone

                Case eImportTypes.Tables
                    If _Import_Table Is Nothing Then
                        Return 0
                    End If
                    Return _Import_Table.NumWorkDone

                Case eImportTypes.FILE_Beobachtungen
                    If _Import_File_Beobachtungen Is Nothing Then
                        Return 0
                    End If
                    Return _Import_File_Beobachtungen.NumWorkDone

                Case eImportTypes.DarwinCore
                    If _Import_DarwinCore Is Nothing Then
                        Return 0
                    End If
                    Return _Import_DarwinCore.NumWorkDone

                ' The cloud importer's own NumWorkDone is not read here. The done count is
                ' summed from its table counters instead.
                Case eImportTypes.MBCS_Cloud
                    If _Import_Cloud Is Nothing Then
                        Return 0
                    End If
                    ' Cloud progress is derived from the observation counters: 40 updated plus
                    ' 60 inserted observations report 100. Counters of other tables are not
                    ' added to this figure.
                    Return _Import_Cloud.Counter_Updated(clsTables.eTables.tblDaten) + _Import_Cloud.Counter_Inserted(clsTables.eTables.tblDaten)

                Case Else
                    Return 0

            End Select

        End Get
    End Property

#Region "Import Functions"

    ''' <summary>
    ''' Setzt die Import-Zielbasis (bei Import in abgespalteten Zweige möglich)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetImportDataBase() As Boolean

        ' Uses the MultiBaseCS import properties together with FileName, whatever Type is set
        ' to. The Boolean result is passed through unchanged from the shared function.
        Return Application.NetObjects.Functions.SetImportDataBase(Application, FileName, Properties_Import_MBCS_MultiBaseCS.ImportMBCEAsDataset, Properties_Import_MBCS_MultiBaseCS.DataBase, Properties_Import_MBCS_MultiBaseCS.Dataset, True, "")

    End Function


#End Region

End Class
