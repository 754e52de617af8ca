' Bulk-imports three staged in-memory tables (_Bulk_tblDaten, _Bulk_tblDetails,
' _Bulk_tblDatenZusatz) into the database in batches of 250 rows, each batch inside its own
' transaction. Each batch is copied from the staged table, may have keys filled in row by row, is
' written with BulkInsert and then committed. The DatenZusatz import also gives rows that lack one
' a file number (Aktenzeichen) from one of four number series. It records each series' last used
' number and mirrors every row's file number into _KontrolllisteItems. Each function disposes its
' staged table and sets the field to Nothing once all batches are done, so the table must be
' filled again before another call.
#Region "Imports"

Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.UserControls
Imports Syncfusion.Windows.Forms.Grid
Imports DevExpress.Data.Filtering
Imports NORNERIO.MultiBaseCS.Assistents

#End Region

Partial Public Class ctlImportBirdBase
    Inherits UserControl

#Region "Declarations"

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Returns False if any batch's BulkInsert failed. ID_FundtypDefault is the type used for rows
    ''' whose GUID has no entry in _ListFundtypen.
    ''' </summary>
    Private Function DoBulkImport_DatenZusatz(Optional ByVal ID_FundtypDefault As clsEnums.eFundTyp = clsEnums.eFundTyp.Wiederfund) As Boolean

        Dim RowCounter As Integer = 0
        Dim _tblContainer As DataTable
        Dim CounterMain As Integer
        Dim RetVal As Boolean = True

        ' With no rows it returns at once, with no transaction, and the staged table is neither
        ' disposed nor cleared.
        If _Bulk_tblDatenZusatz.Rows.Count = 0 Then
            Return True
        End If

        ' CounterMain is the index of the last batch. With 501 rows: Floor(501/250) = 2, so there
        ' are batches 0..2 and the last holds 1 row. With 500 rows: 2 becomes 1, so there are
        ' exactly two full batches. Without that step the extra batch would be empty, and
        ' CopyToDataTable throws on an empty sequence.
        CounterMain = Math.Floor(_Bulk_tblDatenZusatz.Rows.Count / 250)
        If _Bulk_tblDatenZusatz.Rows.Count = (CounterMain * 250) Then
            CounterMain = CounterMain - 1
        End If

        ' Prefixes are read once per call. The Beringung prefixes serve the day series and the
        ' Wiederfund prefixes serve the month series, for home and not-home alike.
        Dim Pre_Home As String = Me.Functions.GetPraefix(True, clsEnums.eFundTyp.Beringung)
        Dim Pre_NotHome As String = Me.Functions.GetPraefix(False, clsEnums.eFundTyp.Beringung)

        Dim Pre_Home_Monat As String = Me.Functions.GetPraefix(True, clsEnums.eFundTyp.Wiederfund)
        Dim Pre_NotHome_Monat As String = Me.Functions.GetPraefix(False, clsEnums.eFundTyp.Wiederfund)

        For i As Integer = 0 To CounterMain

            ' CopyToDataTable builds a new table with copied rows, so the ID_Vorgang and
            ' Aktenzeichen values written below go into the batch copy that is inserted, not into
            ' _Bulk_tblDatenZusatz.
            _tblContainer = _Bulk_tblDatenZusatz.Clone
            _tblContainer = _Bulk_tblDatenZusatz.
            AsEnumerable().
            Skip(i * 250).
            Take(250).CopyToDataTable()

            ' The four counters restart at 0 for every batch; 0 means the series has not yet been
            ' read in this batch. Each later batch therefore asks GetNextID_Vorgang again, after
            ' the previous batch's SetLastID_Vorgang calls have been committed.
            Dim NextID_Home As Integer = 0
            Dim NextID_Home_Monat As Integer = 0
            Dim NextID_NotHome As Integer = 0
            Dim NextID_NotHome_Monat As Integer = 0

            Dim CurrentGUID As String
            Dim IstHome As Boolean
            Dim CurrentFundtyp As clsEnums.eFundTyp

            ' ID lookups, the insert and the SetLastID_Vorgang updates all run on this
            ' transaction.
            _App.Database.BeginTransaction()

            For Each RowContainer As DataRow In _tblContainer.Rows

                ' Only rows with a blank or whitespace-only Aktenzeichen get a new number; rows
                ' that have one keep it.
                If RowContainer("Aktenzeichen").ToString.Trim = "" Then

                    ' The GUID is normalized with FormatGUID_Std before lookup. A GUID missing
                    ' from _ListHomeZentrale counts as not home, and one missing from
                    ' _ListFundtypen uses ID_FundtypDefault.
                    CurrentGUID = clsGlobalFunctions.FormatGUID_Std(RowContainer("GUID_Daten").ToString())

                    IstHome = False
                    CurrentFundtyp = ID_FundtypDefault
                    If _ListHomeZentrale.ContainsKey(CurrentGUID) = True Then
                        IstHome = _ListHomeZentrale(CurrentGUID)
                    End If
                    If _ListFundtypen.ContainsKey(CurrentGUID) = True Then
                        CurrentFundtyp = _ListFundtypen(CurrentGUID)
                    End If

                    If IstHome = True Then
                        ' Only Beringung uses the day series. Every other type, including the
                        ' default Wiederfund, falls to Case Else and uses the month series and
                        ' prefix.
                        Select Case CurrentFundtyp
                            Case clsEnums.eFundTyp.Beringung
                                ' The first row of a series in this batch takes the number from
                                ' GetNextID_Vorgang, and later rows add 1 locally, so a batch uses
                                ' one consecutive block per series.
                                If NextID_Home = 0 Then
                                    NextID_Home = Me.Functions.GetNextID_Vorgang(True, clsEnums.eFundTyp.Beringung, _App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
                                Else
                                    NextID_Home = NextID_Home + 1
                                End If

                                RowContainer("ID_Vorgang") = NextID_Home
                                ' The file number is prefix, number, "/" and the current year;
                                ' with prefix P and number 41 it is "P41/" followed by Now.Year.
                                RowContainer("Aktenzeichen") = Pre_Home + NextID_Home.ToString() + "/" & Now.Year

                                ' The Start value is set only while it is still empty, so it keeps
                                ' the first home number issued in the whole run, across batches.
                                ' The End value is overwritten on every row and ends as the last
                                ' one. Both series of a side share this pair.
                                If _Aktenzeichen_Start_Home = "" Then _Aktenzeichen_Start_Home = Pre_Home + NextID_Home.ToString() + "/" & Now.Year
                                _Aktenzeichen_Ende_Home = Pre_Home + NextID_Home.ToString() + "/" & Now.Year

                                ' The matching control-list entry, if there is one, is given the
                                ' same file number.
                                If _KontrolllisteItems.ContainsKey(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(RowContainer("GUID_Daten"), "").ToString())) = True Then
                                    _KontrolllisteItems(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(RowContainer("GUID_Daten"), "").ToString())).Aktenzeichen = Pre_Home + NextID_Home.ToString() + "/" & Now.Year
                                End If
                            Case Else
                                If NextID_Home_Monat = 0 Then
                                    NextID_Home_Monat = Me.Functions.GetNextID_Vorgang(True, clsEnums.eFundTyp.Wiederfund, _App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
                                Else
                                    NextID_Home_Monat = NextID_Home_Monat + 1
                                End If

                                RowContainer("ID_Vorgang") = NextID_Home_Monat
                                RowContainer("Aktenzeichen") = Pre_Home_Monat + NextID_Home_Monat.ToString() + "/" & Now.Year

                                If _Aktenzeichen_Start_Home = "" Then _Aktenzeichen_Start_Home = Pre_Home_Monat + NextID_Home_Monat.ToString() + "/" & Now.Year
                                _Aktenzeichen_Ende_Home = Pre_Home_Monat + NextID_Home_Monat.ToString() + "/" & Now.Year

                                If _KontrolllisteItems.ContainsKey(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(RowContainer("GUID_Daten"), "").ToString())) = True Then
                                    _KontrolllisteItems(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(RowContainer("GUID_Daten"), "").ToString())).Aktenzeichen = Pre_Home_Monat + NextID_Home_Monat.ToString() + "/" & Now.Year
                                End If
                        End Select
                    Else
                        Select Case CurrentFundtyp
                            Case clsEnums.eFundTyp.Beringung
                                If NextID_NotHome = 0 Then
                                    NextID_NotHome = Me.Functions.GetNextID_Vorgang(False, clsEnums.eFundTyp.Beringung, _App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
                                Else
                                    NextID_NotHome = NextID_NotHome + 1
                                End If

                                RowContainer("ID_Vorgang") = NextID_NotHome
                                RowContainer("Aktenzeichen") = Pre_NotHome + NextID_NotHome.ToString() + "/" & Now.Year

                                If _Aktenzeichen_Start_NotHome = "" Then _Aktenzeichen_Start_NotHome = Pre_NotHome + NextID_NotHome.ToString() + "/" & Now.Year
                                _Aktenzeichen_Ende_NotHome = Pre_NotHome + NextID_NotHome.ToString() + "/" & Now.Year

                                If _KontrolllisteItems.ContainsKey(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(RowContainer("GUID_Daten"), "").ToString())) = True Then
                                    _KontrolllisteItems(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(RowContainer("GUID_Daten"), "").ToString())).Aktenzeichen = Pre_NotHome + NextID_NotHome.ToString() + "/" & Now.Year
                                End If

                            Case Else
                                If NextID_NotHome_Monat = 0 Then
                                    NextID_NotHome_Monat = Me.Functions.GetNextID_Vorgang(False, clsEnums.eFundTyp.Wiederfund, _App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, False)
                                Else
                                    NextID_NotHome_Monat = NextID_NotHome_Monat + 1
                                End If

                                RowContainer("ID_Vorgang") = NextID_NotHome_Monat
                                RowContainer("Aktenzeichen") = Pre_NotHome_Monat + NextID_NotHome_Monat.ToString() + "/" & Now.Year

                                If _Aktenzeichen_Start_NotHome = "" Then _Aktenzeichen_Start_NotHome = Pre_NotHome_Monat + NextID_NotHome_Monat.ToString() + "/" & Now.Year
                                _Aktenzeichen_Ende_NotHome = Pre_NotHome_Monat + NextID_NotHome_Monat.ToString() + "/" & Now.Year

                                If _KontrolllisteItems.ContainsKey(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(RowContainer("GUID_Daten"), "").ToString())) = True Then
                                    _KontrolllisteItems(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(RowContainer("GUID_Daten"), "").ToString())).Aktenzeichen = Pre_NotHome_Monat + NextID_NotHome_Monat.ToString() + "/" & Now.Year
                                End If
                        End Select
                    End If
                Else
                    ' For rows that already had a file number, only the control-list entry is
                    ' synced, with the trimmed value.
                    If _KontrolllisteItems.ContainsKey(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(RowContainer("GUID_Daten"), "").ToString())) = True Then
                        _KontrolllisteItems(clsGlobalFunctions.FormatGUID_Std(clsGlobalFunctions.NZ(RowContainer("GUID_Daten"), "").ToString())).Aktenzeichen = RowContainer("Aktenzeichen").ToString.Trim
                    End If
                End If

                Me.Progress.PerformStep()

                ' RowCounter lives outside the batch loop. DoEvents first runs on the 12th row,
                ' when the counter is 11, and then on every 11th row, because after the reset it
                ' increments back to 1.
                If RowCounter > 10 Then
                    Windows.Forms.Application.DoEvents()
                    RowCounter = 0
                End If

                RowCounter = RowCounter + 1
            Next

            ' VB's And evaluates both operands, so BulkInsert still runs for every batch after a
            ' failure, while RetVal stays False.
            RetVal = RetVal And BulkInsert("tblDatenZusatz", _tblContainer)
            ' Each series used in this batch saves its last number (counter > 0) so the next
            ' GetNextID_Vorgang continues after it.
            If NextID_Home > 0 Then Me.Functions.SetLastID_Vorgang(True, clsEnums.eFundTyp.Beringung, NextID_Home, _App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

            If NextID_NotHome > 0 Then Me.Functions.SetLastID_Vorgang(False, clsEnums.eFundTyp.Beringung, NextID_NotHome, _App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

            If NextID_Home_Monat > 0 Then Me.Functions.SetLastID_Vorgang(True, clsEnums.eFundTyp.Wiederfund, NextID_Home_Monat, _App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

            If NextID_NotHome_Monat > 0 Then Me.Functions.SetLastID_Vorgang(False, clsEnums.eFundTyp.Wiederfund, NextID_NotHome_Monat, _App.Database.OLEDBConnection, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)

            ' The commit happens whatever BulkInsert returned, and the counters saved above are
            ' committed with it.
            _App.Database.CommitTransaction()
            Windows.Forms.Application.DoEvents()
        Next

        ' The staged table is released here; the field is Nothing afterwards.
        If _Bulk_tblDatenZusatz IsNot Nothing Then
            _Bulk_tblDatenZusatz.Dispose()
        End If
        _Bulk_tblDatenZusatz = Nothing

        Return RetVal

    End Function

    ''' <summary>
    ''' Same 250-row batching and per-batch transaction as the other imports, but the rows are
    ''' inserted as staged, with no changes per row. Returns False if any batch failed.
    ''' </summary>
    Private Function DoBulkImport_Detail() As Boolean

        Dim _tblRows As DataTable
        Dim CounterMain As Integer
        Dim RetVal As Boolean = True
        If _Bulk_tblDetails.Rows.Count = 0 Then
            Return True
        End If

        CounterMain = Math.Floor(_Bulk_tblDetails.Rows.Count / 250)
        If _Bulk_tblDetails.Rows.Count = (CounterMain * 250) Then
            CounterMain = CounterMain - 1
        End If

        For i As Integer = 0 To CounterMain
            _tblRows = _Bulk_tblDetails.Clone
            _tblRows = _Bulk_tblDetails.
            AsEnumerable().
            Skip(i * 250).
            Take(250).CopyToDataTable()

            _App.Database.BeginTransaction()
            ' No progress steps are made here, unlike the other two imports.
            RetVal = RetVal And BulkInsert("tblDetails", _tblRows)
            _App.Database.CommitTransaction()
            Windows.Forms.Application.DoEvents()
        Next

        If _Bulk_tblDetails IsNot Nothing Then
            _Bulk_tblDetails.Dispose()
        End If
        _Bulk_tblDetails = Nothing

        Return RetVal

    End Function

    ''' <summary>
    ''' Gives each staged row a new ID_Daten and inserts the rows in 250-row batches. Returns False
    ''' if any batch's BulkInsert failed.
    ''' </summary>
    Private Function DoBulkImport_Daten() As Boolean

        Dim _tblRows As DataTable
        Dim CounterMain As Integer
        Dim RowCounter As Integer = 0
        Dim CurrentID_Start_Daten As Integer
        Dim RetVal As Boolean = True

        If _Bulk_tblDaten.Rows.Count = 0 Then
            Return True
        End If

        CounterMain = Math.Floor(_Bulk_tblDaten.Rows.Count / 250)
        If _Bulk_tblDaten.Rows.Count = (CounterMain * 250) Then
            CounterMain = CounterMain - 1
        End If

        For i As Integer = 0 To CounterMain
            _tblRows = _Bulk_tblDaten.Clone
            _tblRows = _Bulk_tblDaten.
            AsEnumerable().
            Skip(i * 250).
            Take(250).CopyToDataTable()

            ' Reset per batch, so each batch reads the current maximum again inside its own
            ' transaction, after the previous batch's rows are committed.
            CurrentID_Start_Daten = 0

            _App.Database.BeginTransaction()

            For Each Zeile As DataRow In _tblRows.Rows
                If CurrentID_Start_Daten = 0 Then
                    ' The first row of a batch gets the highest stored ID_Daten plus 1, and the
                    ' others count up from it: with a maximum of 900, a 250-row batch gets
                    ' 901..1150.
                    CurrentID_Start_Daten = _App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "ID_Daten", "tblDaten", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True) + 1
                Else
                    CurrentID_Start_Daten = CurrentID_Start_Daten + 1
                End If
                Zeile("ID_Daten") = CurrentID_Start_Daten
                Me.Progress.PerformStep()

                If RowCounter > 10 Then
                    Windows.Forms.Application.DoEvents()
                    RowCounter = 0
                End If

                RowCounter = RowCounter + 1
            Next

            ' Both operands are evaluated, so a failed batch does not stop later ones, and the
            ' commit follows in either case.
            RetVal = RetVal And BulkInsert("tblDaten", _tblRows)
            _App.Database.CommitTransaction()
            Windows.Forms.Application.DoEvents()
        Next

        If _Bulk_tblDaten IsNot Nothing Then
            _Bulk_tblDaten.Dispose()
        End If
        ' Cleared so a later call needs a newly filled table.
        _Bulk_tblDaten = Nothing

        Return RetVal

    End Function

#End Region

End Class
