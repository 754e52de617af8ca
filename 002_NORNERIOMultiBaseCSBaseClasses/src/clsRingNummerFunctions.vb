' Splits, normalises and validates bird ring numbers (Ringnummer) against tblDaten and
' tblRingnummerHistory, and recomputes the derived BatBase values in tblDatenZusatz. Every method
' runs its SQL through the connection, transaction and timeout of the shared clsApplication held
' in _App, so the class must be constructed with, or given, a live application before any query
' method is called. The Exist and Check methods answer plausibility questions for one ring number
' and fall back to a fixed Boolean when input is blank or a query throws. The update methods batch
' ring numbers collected through the Ringnummer list methods, or select records flagged as not
' valid, and hand them to UpdateZusatzData_BatBase. That method walks each ring's records in date
' order to derive ages, time spans, distances and directions.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.GIS
Imports System.Windows.Forms
Imports System.Text

Public Class clsRingNummerFunctions
    ''' <summary>
    ''' Owning application context. The constructor or the Application property must set it before
    ''' any database method runs, or the first member access throws and the method's Catch returns
    ''' its fallback value.
    ''' </summary>
    Private _App As clsApplication
    ''' <summary>
    ''' Working list of ring numbers for UpdateZusatzDataRingnummern. Ringnummer_Add skips entries
    ''' already present, so the list holds no exact duplicates. String comparison here is case
    ''' sensitive.
    ''' </summary>
    Private _Ringnummern As New List(Of String)
    ''' <summary>
    ''' Error from the most recent UpdateZusatzData_BatBase run. That method clears it when it
    ''' starts and sets it on a query or runtime failure. Nothing else in this class writes it.
    ''' </summary>
    Private _LastQueryError As Exception = Nothing

#Region "Properties"
    ''' <summary>
    ''' Lets the caller swap the application context after construction. Later queries use the new
    ''' context's connection and transaction.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
        End Set
    End Property

    ''' <summary>
    ''' Valid only directly after UpdateZusatzData_BatBase returns False. A successful run leaves it
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property LastQueryError() As Exception
        Get
            Return _LastQueryError
        End Get
    End Property
#End Region

#Region "Functions (Public)"
    ''' <summary>
    ''' Returns the ring number without its trailing non-digit suffix. It scans from the last
    ''' character back to the first digit and keeps everything up to and including that digit.
    ''' Example: "12.345 ZA" becomes "12345ZA", the scan passes "A" and "Z", stops at "5" and
    ''' returns "12345". If no character is a digit, the index drops to -1, Substring throws and the
    ''' Catch returns "".
    ''' </summary>
    Public Function GetRingnummerWithoutZentrale(ByVal Ringnummer As String, _
                                                 ByVal ID_AddIn As clsEnums.eAddInType) As String
        Dim sTemp As String = ""
        Dim iLoop As Integer = 0

        Try

            ' Dots and spaces are removed in the same way by every normalising method here, so the
            ' prefix, the suffix and the database lookups all agree on one spelling of the number.
            Ringnummer = Ringnummer.Replace(".", "").Replace(" ", "").Trim
            If Ringnummer.Trim = "" Then Return ""
            If ID_AddIn = clsEnums.eAddInType.Unbekannt Then
                Return ""
            End If

            iLoop = Ringnummer.Length - 1
            Do

                'Check if char is a number
                sTemp = Ringnummer.Substring(iLoop, 1)
                ' IsNumeric on a single character is true only for the digits 0 to 9, so letters
                ' and other symbols count as part of the suffix.
                If IsNumeric(sTemp) Then
                    'sTemp=number
                    Return Ringnummer.Substring(0, iLoop + 1)
                End If

                iLoop -= 1

            Loop

            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Mirror of GetRingnummerWithoutZentrale: collects the trailing non-digit characters instead
    ''' of the prefix. Characters are prepended because the scan runs backwards, which keeps their
    ''' original order. "12345ZA" yields "Z" &amp; "A" = "ZA". A number ending in a digit yields "".
    ''' A number with no digit at all reaches index -1 and the Catch returns "".
    ''' </summary>
    Public Function GetZentrale(ByVal Ringnummer As String, _
                                ByVal ID_AddIn As clsEnums.eAddInType) As String
        Dim sZentrale As String = ""
        Dim sTemp As String = ""
        Dim iLoop As Integer = 0

        Try

            Ringnummer = Ringnummer.Replace(".", "").Replace(" ", "").Trim
            If Ringnummer.Trim = "" Then Return ""
            If ID_AddIn = clsEnums.eAddInType.Unbekannt Then
                Return ""
            End If

            iLoop = Ringnummer.Length - 1
            Do

                'Check if char is a number
                sTemp = Ringnummer.Substring(iLoop, 1)
                If IsNumeric(sTemp) Then
                    'sTemp=number
                    Return sZentrale
                Else
                    'sTemp is not a number
                    sZentrale = sTemp & sZentrale
                End If

                iLoop -= 1

            Loop

            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Maps a typed ring number to the one stored for this add-in. A hit in tblRingnummerHistory
    ''' wins over a direct hit in tblDaten. The result is "" when neither table knows the number,
    ''' when input is blank or the add-in is unknown, or when a query fails.
    ''' </summary>
    Public Function GetValidDatabaseRingnummer(ByVal Ringnummer As String, _
                                               ByVal ID_AddIn As clsEnums.eAddInType) As String
        Try

            ' Normalised before any lookup, so "12 345" and "12.345" both search for "12345".
            Ringnummer = Ringnummer.Replace(".", "").Replace(" ", "").Trim
            If Ringnummer.Trim = "" Then Return ""
            If ID_AddIn = clsEnums.eAddInType.Unbekannt Then
                Return ""
            End If

            'Check if there is a valid Entry in Ringnummerhistory
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                             "*", _
                                             "tblRingnummerHistory", _
                                             "Ringnummer='" & Ringnummer.Replace("'", "''") & "'", _
                                             _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then


                ' A history hit is resolved through its GUID_Daten to that record's current
                ' Ringnummer in tblDaten for this add-in. The method returns here without checking
                ' tblDaten directly. If the linked record belongs to another add-in, the scalar is
                ' null and NZ turns it into "".
                Return Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, _
                                                  "SELECT Ringnummer AS Ringnummer FROM tblDaten WHERE ID_AddIn=" & _
                                                  ID_AddIn & _
                                                  " AND GUID_Daten=(SELECT GUID_Daten FROM tblRingnummerHistory WHERE Ringnummer='" & Ringnummer.Replace("'", "''") & "')", _
                                                  _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "")
            End If

            'Check if there is a valid Entry in Daten
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                             "*", _
                                             "tblDaten", _
                                             "Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND ID_AddIn=" & ID_AddIn, _
                                             _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                ' Returns the normalised form rather than the caller's spelling, so callers get
                ' the same text that is stored.
                Return Ringnummer
            End If

            ' Neither table has the number for this add-in.
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

#Region "List-Functions"

#Region "Ringnummer"
    ''' <summary>
    ''' Ringnummer adden
    ''' </summary>
    Public Function Ringnummer_Add(ByVal Ringnummer As String) As Boolean
        Try

            ' Contains keeps the list free of repeats, so a ring number is sent only once per
            ' batch in UpdateZusatzDataRingnummern.
            If Not _Ringnummern.Contains(Ringnummer) Then _Ringnummern.Add(Ringnummer)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Ringnummer entfernen
    ''' </summary>
    Public Function Ringnummer_Remove(ByVal Ringnummer As String) As Boolean
        Try

            ' Removes only the first exact match. The list holds at most one copy because Add
            ' skips repeats.
            If _Ringnummern.Contains(Ringnummer) Then _Ringnummern.Remove(Ringnummer)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Liste leeren
    ''' </summary>
    Public Function Ringnummer_Clear() As Boolean
        Try

            ' Call this between batches. UpdateZusatzDataRingnummern does not empty the list
            ' itself.
            _Ringnummern.Clear()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region
#End Region

#End Region

#Region "DataMaintenance"
    ''' <summary>
    ''' The only constructor requires the application context, so _App is set from the start. It may
    ''' still be Nothing if Nothing is passed.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        Me._App = Application
    End Sub

    ''' <summary>
    ''' Copies the suffix parsed from the ring number into the Zentrale column of matching BatBase
    ''' records whose Zentrale is still empty. Existing values are never overwritten. It returns
    ''' True for other add-ins and for numbers without a suffix, without touching the database. It
    ''' returns False only on blank input, an unknown add-in or an exception.
    ''' </summary>
    Public Function DataMaintenance_Zentrale(ByVal Ringnummer As String, _
                                             ByVal ID_AddIn As clsEnums.eAddInType) As Boolean
        Try

            Ringnummer = Ringnummer.Replace(".", "").Replace(" ", "").Trim
            If Ringnummer.Trim = "" Then Return False
            If ID_AddIn = clsEnums.eAddInType.Unbekannt Then
                Return False
            End If
            ' The suffix comes from the normalised number, but the WHERE clauses below match the
            ' full normalised string including that suffix. So only records stored with the suffix
            ' in Ringnummer are updated. Example: "12345ZA" sets Zentrale "ZA" on rows whose
            ' Ringnummer is "12345ZA".
            Dim sZentrale As String = GetZentrale(Ringnummer, ID_AddIn)

            ' Only the BatBase add-in has a branch. Every other add-in falls through to Return
            ' True.
            Select Case ID_AddIn

                Case clsEnums.eAddInType.BatBase
                    If sZentrale.Trim <> "" Then
                        Select Case Me._App.Database.DBMS

                            ' The Access branch tests only for the empty string, following the
                            ' original comment. Other engines also treat NULL as empty. The DCount
                            ' guard avoids issuing an UPDATE when no row qualifies.
                            Case eDBMS.eAccess
                                'Update Zentrale with empty strings only
                                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                                                 "*", _
                                                                 "tblDaten", _
                                                                 "Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND ID_AddIn=13 AND Zentrale=''", _
                                                                 _App.Database.CommandTimeOut, _
                                                                 _App.Database.OLEDBTransaction) > 0 Then
                                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                                                                   "UPDATE tblDaten SET Zentrale='" & sZentrale.Trim.Replace("'", "''") & "' WHERE Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND ID_AddIn=13 AND Zentrale=''", _
                                                                   _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                End If

                            ' On engines other than Access, an unset Zentrale may be NULL or "",
                            ' so both are matched in the count and in the UPDATE.
                            Case Else
                                'Update Zentrale with empty or null strings
                                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                                                 "*", _
                                                                 "tblDaten", _
                                                                 "Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND ID_AddIn=13 AND (Zentrale IS NULL OR Zentrale='')", _
                                                                 _App.Database.CommandTimeOut, _
                                                                 _App.Database.OLEDBTransaction) > 0 Then
                                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, _
                                                                   "UPDATE tblDaten SET Zentrale='" & sZentrale.Trim.Replace("'", "''") & "' WHERE Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND ID_AddIn=13 AND (Zentrale IS NULL OR Zentrale='')", _
                                                                   _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                                End If
                        End Select
                    End If

            End Select

            ' True means the method finished without error, not that a row changed.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "Daten"
    ''' <summary>
    ''' Reports whether another record already exists with the same ring number, Zentrale, date,
    ''' place, observer, species and add-in. It returns True, the blocking answer, on blank input,
    ''' an unknown add-in or any exception. When GUID_Daten is non-blank, that record itself is
    ''' excluded so an edited record does not count as its own duplicate.
    ''' </summary>
    Public Function ExistOtherBeringung(ByVal Ringnummer As String, ByVal Datum As Date, ByVal GUID_Ort As String, ByVal GUID_Beobachter As String, ByVal ID_Art As Integer, ByVal GUID_Daten As String, ByVal ID_AddIn As clsEnums.eAddInType) As Boolean
        Try

            'If no Ringnummer exist always readonly
            If Ringnummer.Trim = "" Then Return True
            If ID_AddIn = clsEnums.eAddInType.Unbekannt Then
                Return True
            End If

            'Set ringnummer valid
            Ringnummer = GetValidDatabaseRingnummer(Ringnummer, ID_AddIn)

            'Default where-clause for Zentrale (Access works with or empty strings)
            Dim sWhereClause_Zentrale As String = GetZentrale(Ringnummer, ID_AddIn)
            ' The ring number has already passed through GetValidDatabaseRingnummer, so the suffix
            ' is taken from the stored spelling. If no stored number was found, it is "", the
            ' suffix is "" and the clause asks for an empty Zentrale.
            If sWhereClause_Zentrale.Trim = "" Then
                Select Case _App.Database.DBMS
                    Case eDBMS.eAccess
                        ' Access gets only the empty-string test, matching how
                        ' DataMaintenance_Zentrale fills Access rows.
                        sWhereClause_Zentrale = "Zentrale = ''"
                    Case Else
                        ' Other engines may keep an unset Zentrale as NULL, so both forms count as
                        ' "no Zentrale".
                        sWhereClause_Zentrale = "(Zentrale IS NULL OR Zentrale = '')"
                End Select
            Else
                ' Single quotes are doubled so the suffix stays inside the SQL string literal.
                sWhereClause_Zentrale = "Zentrale='" & sWhereClause_Zentrale.Trim.Replace("'", "''") & "'"
            End If

            'Check if there is already as Beringung with the same values
            'Exclude the own record if GUID_Daten is given
            If GUID_Daten.Trim = "" Then
                ' New record case: any match at all means a duplicate already exists.
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                                 "*", _
                                                 "tblDaten", _
                                                 "Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND " & sWhereClause_Zentrale & " AND Datum=" & Standard.Components.clsGlobalFunctions.FormatDate(Datum, _App.Database.OLEDBConnection, False, False) & " AND GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND GUID_Beobachter=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & " AND ID_Art=" & ID_Art & " AND ID_AddIn=" & ID_AddIn, _
                                                 _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                    Return True
                End If
            Else
                ' Edit case: the GUID_Daten <> condition drops the record being edited, so only
                ' other records can cause True.
                If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                                 "*", _
                                                 "tblDaten", _
                                                 "Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND " & sWhereClause_Zentrale & " AND Datum=" & Standard.Components.clsGlobalFunctions.FormatDate(Datum, _App.Database.OLEDBConnection, False, False) & " AND GUID_Ort=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND GUID_Beobachter=" & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Beobachter, _App.Database.OLEDBConnection, ",", True) & " AND ID_Art=" & ID_Art & " AND GUID_Daten <> " & Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, _App.Database.OLEDBConnection, ",", True) & " AND ID_AddIn=" & ID_AddIn, _
                                                 _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                    Return True
                End If
            End If

            Return False
        Catch ex As Exception
            ' A failed query answers True, so callers treat the record as conflicting rather than
            ' unique.
            Return True
        End Try
    End Function

    ''' <summary>
    ''' True when the ring number is already known, either in tblDaten for this add-in or in
    ''' tblRingnummerHistory for any add-in. The number is used exactly as passed, with no
    ''' normalisation. Blank input, an unknown add-in or an exception also give True.
    ''' </summary>
    Public Function ExistRingnummer(ByVal Ringnummer As String, _
                                    ByVal ID_AddIn As clsEnums.eAddInType) As Boolean
        Try

            'If no Ringnummer exist always readonly
            If Ringnummer.Trim = "" Then Return True
            If ID_AddIn = clsEnums.eAddInType.Unbekannt Then
                Return True
            End If

            '#########################################################
            'First check if there is already an entry for this Ringnummer
            'So any messages for the correct entries can be returned
            '#########################################################
            'Check if there is a valid Entry in Daten
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                             "*", _
                                             "tblDaten", _
                                             "Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND ID_AddIn=" & ID_AddIn, _
                                             _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                ' tblDaten is checked first and scoped to the add-in. Only if that finds nothing
                ' does the unscoped history table decide.
                Return True
            End If

            'Check if there is an entry in RingnummerHistory
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                             "*", _
                                             "tblRingnummerHistory", _
                                             "Ringnummer='" & Ringnummer.Replace("'", "''") & "'", _
                                             _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                ' The history query has no add-in filter, so a renamed number from any add-in
                ' counts as existing.
                Return True
            End If

            Return False
        Catch ex As Exception
            ' Errors answer True, the same blocking default as the guard clauses.
            Return True
        End Try
    End Function

    ''' <summary>
    ''' True when at least one record for the ring number and add-in is not a ringing record
    ''' (Flag_Beringung 0, or NULL outside Access). Blank input, an unknown add-in or an exception
    ''' also yield True.
    ''' </summary>
    Public Function ExistWiederfunde(ByVal Ringnummer As String, _
                                     ByVal ID_AddIn As clsEnums.eAddInType) As Boolean
        Try

            'If no Ringnummer exist always readonly
            If Ringnummer.Trim = "" Then Return True
            If ID_AddIn = clsEnums.eAddInType.Unbekannt Then
                Return True
            End If


            Select Case _App.Database.DBMS

                ' Under Access the flag is a Yes/No field with no NULLs, so testing for 0 is
                ' enough.
                Case eDBMS.eAccess
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                                     "*", _
                                                     "tblDaten", _
                                                     "Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND ID_AddIn=" & ID_AddIn & " AND Flag_Beringung=0", _
                                                     _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                        Return True
                    End If

                ' On other engines a NULL flag is treated like 0, that is, the record counts as a
                ' recovery.
                Case Else
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                                     "*", _
                                                     "tblDaten", _
                                                     "Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND ID_AddIn=" & ID_AddIn & " AND (Flag_Beringung=0 OR Flag_Beringung IS NULL)", _
                                                     _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                        Return True
                    End If
            End Select

            Return False
        Catch ex As Exception
            Return True
        End Try
    End Function

    ''' <summary>
    ''' True when a ringing record exists for the ring number and add-in. Flag_Beringung IN (1,-1)
    ''' accepts both stored forms of true: -1 as Access Yes/No stores it and 1 as other engines
    ''' store it. Blank input, an unknown add-in or an exception also give True.
    ''' </summary>
    Public Function ExistBeringung(ByVal Ringnummer As String, _
                                   ByVal ID_AddIn As clsEnums.eAddInType) As Boolean
        Try

            'If no Ringnummer exist always readonly
            If Ringnummer.Trim = "" Then Return True

            'If no correct AddIn or Beringungsart return always
            If ID_AddIn = clsEnums.eAddInType.Unbekannt Then
                ' An unknown add-in answers True, like every Exist method in this class.
                Return True
            End If

            'Check if there is an entry in Daten for Beringung
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                             "*", _
                                             "tblDaten", _
                                             "Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND ID_AddIn=" & ID_AddIn & " AND Flag_Beringung IN (1,-1)", _
                                             _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                Return True
            End If


            Return False
        Catch ex As Exception
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Validates a recovery date against the ringing date. True when no ringing record exists, or
    ''' when at least one ringing record is on or before Datum. Example: ringed 2020-05-01, Datum
    ''' 2020-04-30 gives a count of 0 and returns False. The same ringing on Datum 2020-05-01
    ''' returns True. Unlike the Exist methods, blank input, a missing date, an unknown add-in and
    ''' errors all return False.
    ''' </summary>
    Public Function CheckWiederfundDatum(ByVal Ringnummer As String, ByVal Datum As Date?, ByVal ID_AddIn As clsEnums.eAddInType) As Boolean
        Try

            'If no Ringnummer exist always readonly
            If Ringnummer.Trim = "" Then Return False
            If ID_AddIn = clsEnums.eAddInType.Unbekannt Then
                Return False
            End If
            ' Without a date nothing can be compared, so the date is reported as not acceptable.
            If Not Datum.HasValue Then Return False

            'Check if there is an Beringung for selected Ringnummer
            If Not ExistBeringung(Ringnummer, ID_AddIn) Then
                ' ExistBeringung also returns True on its own errors, so in that case this line is
                ' skipped and the date query below decides.
                Return True
            End If

            'Check if the Date is not greater that the Beringung-Date
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                             "*", _
                                             "tblDaten", _
                                             "Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND ID_AddIn=" & ID_AddIn & " AND Flag_Beringung IN (1,-1) AND Datum <=" & Standard.Components.clsGlobalFunctions.FormatDate(Datum.Value, _App.Database.OLEDBConnection, False, False), _
                                             _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                ' The test is <=, so a recovery on the very day of ringing is accepted.
                Return True
            End If

            ' Every ringing record is dated after Datum.
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Validates a ringing date against later recoveries. True when there are no recoveries, or
    ''' when none is strictly earlier than Datum. Example: a recovery on 2021-03-01 and Datum
    ''' 2021-03-02 give False, while Datum 2021-03-01 gives True. Blank input, a missing date, an
    ''' unknown add-in and errors give False.
    ''' </summary>
    Public Function CheckBeringungDatum(ByVal Ringnummer As String, ByVal Datum As Date?, ByVal ID_AddIn As clsEnums.eAddInType) As Boolean
        Try

            'If no Ringnummer exist always readonly
            If Ringnummer.Trim = "" Then Return False
            If ID_AddIn = clsEnums.eAddInType.Unbekannt Then
                Return False
            End If
            If Not Datum.HasValue Then Return False

            'Check if there is an Wiederfund for selected Ringnummer
            If Not ExistWiederfunde(Ringnummer, ID_AddIn) Then
                ' ExistWiederfunde returns True on its own errors, so that case still goes through
                ' the date check below.
                Return True
            End If

            'Check if the Date is not greater that the Beringung-Date
            Select Case _App.Database.DBMS

                ' The Access branch tests Flag_Beringung=0 only, because the Yes/No field cannot
                ' be NULL there.
                Case eDBMS.eAccess
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                                     "*", _
                                                     "tblDaten", _
                                                     "Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND ID_AddIn=" & ID_AddIn & " AND Flag_Beringung=0 AND Datum <" & Standard.Components.clsGlobalFunctions.FormatDate(Datum.Value, _App.Database.OLEDBConnection, False, False), _
                                                     _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                        ' A recovery dated before the proposed ringing date makes the ringing date
                        ' invalid.
                        Return False
                    End If

                ' Other engines count NULL flags as recoveries, consistent with ExistWiederfunde.
                Case Else
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                                     "*", _
                                                     "tblDaten", _
                                                     "Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND ID_AddIn=" & ID_AddIn & " AND (Flag_Beringung=0 OR Flag_Beringung IS NULL) AND Datum <" & Standard.Components.clsGlobalFunctions.FormatDate(Datum.Value, _App.Database.OLEDBConnection, False, False), _
                                                     _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                        Return False
                    End If
            End Select

            ' No recovery precedes Datum.
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the species matches at least one ringing record of the ring number, or when there
    ''' is no ringing record to compare with. Blank input, an unknown add-in and errors also return
    ''' True, so only a proven mismatch gives False.
    ''' </summary>
    Public Function CheckWiederfundArt(ByVal Ringnummer As String, ByVal ID_Art As Integer, ByVal ID_AddIn As clsEnums.eAddInType) As Boolean
        Try

            'If no Ringnummer exist always readonly
            If Ringnummer.Trim = "" Then Return True
            If ID_AddIn = clsEnums.eAddInType.Unbekannt Then
                Return True
            End If

            'Check if there is an Beringung for selected Ringnummer
            If Not ExistBeringung(Ringnummer, ID_AddIn) Then
                ' Without a ringing record there is no reference species, so any species passes.
                Return True
            End If

            'Check if the ID_Art is the same as in Beringung
            If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                             "*", _
                                             "tblDaten", _
                                             "Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND ID_AddIn=" & ID_AddIn & " AND Flag_Beringung IN (1,-1) AND ID_Art=" & ID_Art, _
                                             _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                ' Matching any one ringing record is enough when several exist.
                Return True
            End If

            ' Ringing records exist, but none has this ID_Art.
            Return False
        Catch ex As Exception
            Return True
        End Try
    End Function

    ''' <summary>
    ''' True unless the passed sex and the sex stored for the ringing record are both known, here
    ''' meaning values 1 or 2, and they differ. Example: ringing stored 1 and passed 2 gives False;
    ''' stored 0 and passed 2 gives True.
    ''' </summary>
    Public Function CheckWiederfundGeschlecht(ByVal Ringnummer As String, ByVal ID_Geschlecht As Integer, ByVal ID_AddIn As clsEnums.eAddInType) As Boolean
        Try

            'If no Ringnummer exist always readonly
            If Ringnummer.Trim = "" Then Return True
            If ID_AddIn = clsEnums.eAddInType.Unbekannt Then
                Return True
            End If

            'Check if there is an Beringung for selected Ringnummer
            If Not ExistBeringung(Ringnummer, ID_AddIn) Then
                Return True
            End If

            ' The sex comes from tblDatenZusatz of the ringing record, found by a subquery on
            ' tblDaten. NZ maps a missing row or a NULL value to 0, which the range check below
            ' treats as unknown.
            Dim iGeschlecht_Beringung As Integer = Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, _
                                                       "SELECT ID_Geschlecht AS ID_Geschlecht FROM tblDatenZusatz WHERE GUID_Daten=(SELECT GUID_Daten FROM tblDaten WHERE Ringnummer='" & Ringnummer.Replace("'", "''") & "' AND ID_AddIn=" & ID_AddIn & " AND Flag_Beringung IN (1,-1))", _
                                                       _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)

            'Check if the ID_Geschlecht is the same as in Beringung
            If ID_Geschlecht < 1 Or ID_Geschlecht > 2 Or iGeschlecht_Beringung < 1 Or iGeschlecht_Beringung > 2 Then Return True
            ' Both values are 1 or 2 at this point, so equality alone decides.
            If iGeschlecht_Beringung = ID_Geschlecht Then
                Return True
            End If

            Return False
        Catch ex As Exception
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Recomputes BatBase derived data for every ring number in _Ringnummern, in batches of IN
    ''' lists. A batch is flushed as soon as its text exceeds MaxQueryLength or the last entry is
    ''' reached. The check runs after appending, so a batch can exceed the limit by one entry. It
    ''' returns True when the list is empty, when the user confirms a cancel, or when every batch
    ''' succeeded. It returns False for other add-ins or the first failing batch.
    ''' </summary>
    Public Function UpdateZusatzDataRingnummern(ByVal ID_AddIn As clsEnums.eAddInType, _
                                                Optional ByVal ShowProgress As Boolean = False, _
                                                Optional UpdateChangeDate As Boolean = True) As Boolean

        Dim sbRingnummern As New StringBuilder
        Dim oProgress As frmProgressStyle = Nothing

        Try

            ' Only the BatBase add-in is handled. Any other value returns False at the end of the
            ' Select.
            Select Case ID_AddIn
                Case clsEnums.eAddInType.BatBase
                    ' The progress window counts ring numbers, not records. The inner
                    ' UpdateZusatzData_BatBase call gets ShowProgress False, so only this window
                    ' is shown.
                    If ShowProgress Then
                        oProgress = New frmProgressStyle(False)
                        With oProgress
                            .MinValue = 0
                            .MaxValue = _Ringnummern.Count
                            .Increment = 1
                            .Value = 0
                            .Title = _App.Version.AppTitle
                            .InfoText = "Beringungsdaten werden aktualisiert... Bitte warten..."
                            .AllowCancel = True
                            .hWndOwner = _App.System.hwnd
                            .Show()
                        End With
                    End If

                    ' Batches are built and sent within one pass, so memory holds at most one IN
                    ' list at a time.
                    For iLoop As Integer = 0 To _Ringnummern.Count - 1
                        If ShowProgress Then
                            With oProgress
                                ' A cancel request is honoured only after the user confirms it.
                                ' Answering No clears the flag and processing continues.
                                If .IsCancelClicked Then
                                    Dim oRes As DialogResult = Windows.Forms.MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                    If oRes = Windows.Forms.DialogResult.Yes Then
                                        .CloseProgress()
                                        ' Batches sent before the cancel stay written. The cancel
                                        ' still reports True.
                                        Return True
                                    Else
                                        .IsCancelClicked = False
                                    End If
                                End If
                            End With
                        End If

                        'Put Ringnummern together (for SQL In-Clause)
                        If sbRingnummern.ToString.Trim = "" Then
                            ' The first entry of a batch has no leading comma. Quotes inside a
                            ' number are doubled for the SQL literal.
                            sbRingnummern.Append("'" & _Ringnummern(iLoop).Replace("'", "''") & "'")
                        Else
                            ' Example: with MaxQueryLength 20 and numbers 12345, 12346 and 12347,
                            ' the text grows to 7, 15 and 23 characters. The third append crosses
                            ' 20 and triggers the flush.
                            sbRingnummern.Append(",'" & _Ringnummern(iLoop).Replace("'", "''") & "'")
                        End If

                        'Update ringnumbers if all Ringnummern are connected or counter reaches max
                        If sbRingnummern.ToString.Trim.Length > _App.Database.MaxQueryLength _
                            Or iLoop = _Ringnummern.Count - 1 Then

                            'Update this ringnumbers
                            If Not UpdateZusatzData_BatBase("Ringnummer IN (" & sbRingnummern.ToString & ")", _
                                                     False, UpdateChangeDate, Nothing) Then
                                ' A failed batch stops the whole run. Earlier batches stay
                                ' committed as far as the caller's transaction allows.
                                If ShowProgress Then oProgress.CloseProgress()
                                Return False
                            End If
                            ' Emptying the builder lets the first-entry test above start the next
                            ' batch without a comma.
                            sbRingnummern.Clear()

                        End If

                        If ShowProgress Then
                            oProgress.PerformStep()
                        End If

                    Next

                    ' Reached only after every batch succeeded.
                    If ShowProgress Then oProgress.CloseProgress()

                    Return True

                Case Else
                    Return False
            End Select

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Recomputes BatBase data for every ring number with at least one unlocked record whose
    ''' Flag_BatBaseDataValid is 0. All unlocked records of such a ring are recalculated, not just
    ''' the invalid ones, because each record's values depend on the earlier records of the same
    ''' ring. It returns True when nothing is invalid, the inner result otherwise, and False for
    ''' other add-ins or on error.
    ''' </summary>
    Public Function UpdateZusatzDataNonValid(ByVal ID_AddIn As clsEnums.eAddInType, _
                                             Optional ByVal ShowProgress As Boolean = False, _
                                             Optional ByVal UpdateChangeDate As Boolean = True, _
                                             Optional ByVal oProgress As frmProgressStyle = Nothing) As Boolean

        ' Stays True when the DCount finds nothing, so having no invalid data counts as success.
        Dim bReturn As Boolean = True

        Try

            Select Case ID_AddIn
                Case clsEnums.eAddInType.BatBase
                    ' The count uses the same lock filter as the update, so records locked with
                    ' ID_Locktype > 0 can neither trigger nor join a recalculation.
                    If _App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, _
                                                     "*", _
                                                     "tblDatenZusatz INNER JOIN tblDaten ON tblDatenzusatz.GUID_Daten=tblDaten.GUID_Daten", _
                                                     "tblDatenZusatz.Flag_BatBaseDataValid=0 AND tblDaten.ID_AddIn=" & clsEnums.eAddInType.BatBase & " AND NOT tblDatenZusatz.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)", _
                                                     _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction) > 0 Then
                        ' The WHERE clause is a subquery returning ring numbers, so it is sent as
                        ' one statement instead of as a built IN list. The caller's progress
                        ' window is passed through and reused.
                        bReturn = UpdateZusatzData_BatBase("Ringnummer IN (" & _
                                                           "SELECT DISTINCT Ringnummer FROM tblDaten WHERE ID_AddIn=" & clsEnums.eAddInType.BatBase & _
                                                           " AND GUID_Daten IN (" & _
                                                           "SELECT GUID_Daten FROM tblDatenZusatz WHERE Flag_BatBaseDataValid=0" & _
                                                           ") AND NOT GUID_Daten IN (" & _
                                                           "SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0" & _
                                                           ")" & _
                                                           ")", _
                                                           ShowProgress, UpdateChangeDate, oProgress)
                    End If

                    Return bReturn

                Case Else
                    Return False
            End Select

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds tblDatenZusatz for unlocked BatBase records that match WhereClause, ring by ring.
    ''' Rows are read in order of Ringnummer, then ringing first, then date. The ringing row
    ''' supplies the start position, date and estimated birth. Each later row gets totals measured
    ''' from the ringing row and ww values measured from the row before it. Each processed row is
    ''' inserted or updated and flagged valid. Place GUIDs whose stored coordinates differ from the
    ''' record's coordinates are then passed to UpdateOrtsdaten. It returns False with
    ''' LastQueryError set on failure, and True otherwise, including on cancel.
    ''' </summary>
    Public Function UpdateZusatzData_BatBase(Optional ByVal WhereClause As String = "", _
                                             Optional ByVal ShowProgress As Boolean = False, _
                                             Optional ByVal UpdateChangeDate As Boolean = True, _
                                             Optional ByVal oProgress As frmProgressStyle = Nothing) As Boolean

        Dim sbSQL As New StringBuilder
        Dim sKlammerAuf As String = ""
        Dim sKlammerZu As String = ""
        Dim bReturn As Boolean = True
        Dim oQuery As clsDBQuery = Nothing
        Dim dBeringungLongitude As Double = 0
        Dim dBeringungLatitude As Double = 0
        Dim dPreviousLongitude As Double = 0
        Dim dPreviousLatitude As Double = 0
        Dim dWiederfundLongitude As Double = 0
        Dim dWiederfundLatitude As Double = 0
        Dim dwwFlugstrecke As Double = 0
        Dim dFlugstrecke As Double = 0
        ' Time spans are six-character strings of two-digit years, months and days. "000000"
        ' stands for no value.
        Dim sLebensalter As String = "000000"
        Dim sZeitdifferenz As String = "000000"
        Dim swwZeitdifferenz As String = "000000"
        Dim iTagesdifferenz As Integer = 0
        Dim iwwTagesdifferenz As Integer = 0
        Dim sFlugrichtung As String = ""
        Dim swwFlugrichtung As String = ""
        Dim bBeringungFound As Boolean = False
        Dim sPreviousRingnummer As String = ""
        Dim dtBeringungsdatum As Nullable(Of Date) = Nothing
        Dim sGeburt As String = ""
        Dim dtGeburtszeitpunkt As Nullable(Of Date) = Nothing
        Dim sGUID_Daten As String = ""
        Dim bBeringung As Boolean = False
        Dim dtDatum As Nullable(Of Date) = Nothing
        Dim dtPreviousDatum As Nullable(Of Date) = Nothing
        ' Collects GUID_Ort values for the second phase. A place can be listed once per differing
        ' record, so it may be updated more than once.
        Dim slOrte As New List(Of String)
        Dim iArt, iAlter As Integer
        Dim sGeburtsdatum As String
        Dim sRingnummer As String
        Dim dLongitude, dLatitude As Double

        Try

            'Reset last query-error
            _LastQueryError = Nothing

            'Check if there is a connection
            If _App.Database.OLEDBConnection Is Nothing Then
                ' Without a connection nothing can be read. LastQueryError stays Nothing in this
                ' case.
                Return False
            End If

            'Jet-engine needs brackets around the joins
            If _App.Database.OLEDBConnection IsNot Nothing Then
                ' The Jet engine needs nested joins in parentheses, so "(" and ")" wrap the first
                ' join only when the connection itself reports Access.
                Select Case Me._App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                    Case eDBMS.eAccess
                        sKlammerAuf = "("
                        sKlammerZu = ")"
                End Select
            End If

            ' Place coordinates from tblGeometrie are read next to the record's own coordinates,
            ' so the loop can detect places whose geometry no longer matches.
            sbSQL.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten,tblDaten.GUID_Ort AS GUID_Ort,Ringnummer AS Ringnummer,Flag_Beringung AS Flag_Beringung,Datum AS Datum,ID_Alter AS ID_Alter,")
            sbSQL.Append("ID_Art AS ID_Art,tblDaten.xWGS84 AS xWGS84,tblDaten.yWGS84 AS yWGS84,tblGeometrie.xWGS84 AS xWGS84_Ort,tblGeometrie.yWGS84 AS yWGS84_Ort,")
            ' The Geburt text per species comes from tblArtenDetails and feeds
            ' GetGeburtsZeitpunkt.
            sbSQL.Append("(SELECT Wert_String FROM tblArtenDetails WHERE ID_Art=tblDaten.ID_Art AND ID_Referenz=59) AS Geburt,")
            sbSQL.Append("tblDatenZusatz.GUID_Daten AS GUID_Daten_DatenZusatz ")
            sbSQL.Append("FROM " & sKlammerAuf & "tblDaten ")
            sbSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
            sbSQL.Append(sKlammerZu & "LEFT OUTER JOIN tblGeometrie ON tblDaten.GUID_Ort = tblGeometrie.GUID_Ort ")
            ' The lock filter matches the one in UpdateZusatzDataNonValid. Locked records are
            ' neither read nor rewritten.
            sbSQL.Append("WHERE (ID_AddIn=13 AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE ID_Entity=1 AND ID_Locktype>0)) ")
            If Not WhereClause.Trim = "" Then
                sbSQL.Append("AND (" & WhereClause & ") ")
            End If
            ' The row order is what the loop relies on. Within one ring number the ringing row
            ' must come first. Access stores true as -1, so ascending puts it first. Other engines
            ' store 1, so they sort descending.
            Select Case _App.Database.DBMS
                Case eDBMS.eAccess
                    sbSQL.Append("ORDER BY Ringnummer,Flag_Beringung,Datum")
                Case Else
                    sbSQL.Append("ORDER BY Ringnummer,Flag_Beringung DESC,Datum")
            End Select

            ' The Access SQL dialect expects LEFT JOIN, so the generic LEFT OUTER JOIN text is
            ' rewritten.
            Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                Case eDBMS.eAccess
                    sbSQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")
            End Select

            ' Clearing the library's error first means any error seen after GetDataSet belongs to
            ' this query.
            _App.NetObjects.Access.ResetLastQueryError()
            Dim dsTemp As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, _
                                                                      sbSQL.ToString, _
                                                                      _App.Database.CommandTimeOut, _
                                                                      False, _
                                                                      _App.Database.OLEDBTransaction)

            ' A query error is copied into this class's LastQueryError so the caller can read it
            ' after the False result.
            If Not _App.NetObjects.Access.LastQueryError Is Nothing Then
                _LastQueryError = _App.NetObjects.Access.LastQueryError
                Return False
            End If
            ' No data, or no matching rows, is success with nothing to write.
            If dsTemp Is Nothing Then Return True
            If dsTemp.Tables(0).Rows.Count = 0 Then Return True

            If ShowProgress Then
                If oProgress Is Nothing Then
                    oProgress = New frmProgressStyle(False)
                    With oProgress
                        .MinValue = 0
                        .MaxValue = dsTemp.Tables(0).Rows.Count
                        .Increment = 1
                        .Value = 0
                        .Title = _App.Version.AppTitle
                        .InfoText = "Beringungsdaten werden aktualisiert... Bitte warten..."
                        .AllowCancel = True
                        .hWndOwner = _App.System.hwnd
                        .Show()
                    End With
                Else
                    ' bReturn is used here only as an ownership flag. It is False when the caller
                    ' supplied the progress window, so this method resets its range but never
                    ' closes it.
                    bReturn = False
                    With oProgress
                        .MinValue = 0
                        .MaxValue = dsTemp.Tables(0).Rows.Count
                        .Increment = 1
                        .Value = 0
                    End With
                End If

            End If

            ' Loop state such as the previous position, the previous date and the ringing values
            ' carries over from row to row, which makes the ORDER BY essential.
            For Each dRow As DataRow In dsTemp.Tables(0).Rows
                If ShowProgress Then
                    If oProgress.IsCancelClicked Then
                        If Windows.Forms.MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            ' Only a window created here is closed on cancel. A caller's window
                            ' stays open for the caller to close.
                            If bReturn Then
                                oProgress.CloseProgress()
                                oProgress = Nothing
                            End If
                            Return True
                        Else
                            oProgress.IsCancelClicked = False
                        End If
                    End If
                    oProgress.PerformStep()
                End If

                ' Ring numbers are trimmed and upper-cased before comparing with the previous row,
                ' so case and padding differences do not start a new ring. Rows with no ring
                ' number are skipped entirely.
                sRingnummer = Standard.Components.clsGlobalFunctions.NZ(dRow("Ringnummer"), "").ToString.Trim.ToUpper
                If sRingnummer = "" Then Continue For

                sGUID_Daten = Standard.Components.clsGlobalFunctions.NZ(dRow("GUID_Daten"), "").ToString
                ' NZ maps a NULL flag to 0, so such a record is handled as a recovery.
                bBeringung = Standard.Components.clsGlobalFunctions.NZ(dRow("Flag_Beringung"), 0)
                dtDatum = CType(dRow("Datum"), Date?)
                dLongitude = Standard.Components.clsGlobalFunctions.NZ(dRow("xWGS84_Ort"), 0)
                dLatitude = Standard.Components.clsGlobalFunctions.NZ(dRow("yWGS84_Ort"), 0)

                'If current ortdata <> location of observation store the ort-guid to update the ortdata later
                If dLongitude <> Standard.Components.clsGlobalFunctions.NZ(dRow("xWGS84"), 0) _
                   Or dLatitude <> Standard.Components.clsGlobalFunctions.NZ(dRow("yWGS84"), 0) _
                Then
                    ' The place GUID is queued when either coordinate differs. NULL coordinates
                    ' count as 0 on both sides.
                    slOrte.Add(Standard.Components.clsGlobalFunctions.NZ(dRow("GUID_Ort"), "").ToString)
                End If

                'New Ringnummer (Note first record must always be the beringung)
                If sPreviousRingnummer <> sRingnummer Then
                    ' A new ring number starts: all per-ring state is cleared, so no distance,
                    ' date or birth estimate leaks from the previous ring.
                    dBeringungLongitude = 0
                    dBeringungLatitude = 0
                    dPreviousLongitude = 0
                    dPreviousLatitude = 0
                    dWiederfundLongitude = 0
                    dWiederfundLatitude = 0
                    dwwFlugstrecke = 0
                    dFlugstrecke = 0
                    sLebensalter = "000000"
                    sZeitdifferenz = "000000"
                    swwZeitdifferenz = "000000"
                    iTagesdifferenz = 0
                    iwwTagesdifferenz = 0
                    sFlugrichtung = ""
                    swwFlugrichtung = ""
                    bBeringungFound = False

                    sPreviousRingnummer = sRingnummer

                    iArt = 0
                    iAlter = 0
                    dtBeringungsdatum = Nothing
                    sGeburt = ""
                    dtGeburtszeitpunkt = Nothing

                    ' Only a ringing row can start the ring's chain. If the first row is a
                    ' recovery, bBeringungFound stays False and every row of this ring gets zero
                    ' values.
                    If bBeringung Then
                        dtBeringungsdatum = CDate(Standard.Components.clsGlobalFunctions.NZ(dRow("Datum"), Nothing))
                        ' A missing date becomes the default Date, whose text in day.month.year
                        ' form is compared here. Such a ringing row is skipped without writing,
                        ' bBeringungFound stays False, and the ring's later rows get zero values.
                        If dtBeringungsdatum.ToString = "01.01.0001 00:00:00" Then Continue For

                        iArt = Standard.Components.clsGlobalFunctions.NZ(dRow("ID_Art"), 0)
                        iAlter = Standard.Components.clsGlobalFunctions.NZ(dRow("ID_Alter"), 0)
                        sGeburt = Standard.Components.clsGlobalFunctions.NZ(dRow("Geburt"), "")
                        ' A birth date is estimated only when the species, the ringing date and a
                        ' non-zero age class are all known.
                        If iArt > 0 And dtBeringungsdatum.HasValue And iAlter > 0 Then
                            dtGeburtszeitpunkt = GetGeburtsZeitpunkt(dtBeringungsdatum.Value, sGeburt, iAlter)
                        Else
                            dtGeburtszeitpunkt = Nothing
                        End If

                        ' This flag lets later rows of the same ring compute distances and time
                        ' spans.
                        bBeringungFound = True
                    End If
                End If

                ' Every ringing row, including any repeated ringing row in the same ring, resets
                ' the movement values to zero and becomes the new reference position.
                If bBeringung Then
                    'Record is the beringung
                    If Not dtGeburtszeitpunkt.HasValue Then
                        sLebensalter = "000000"
                    Else
                        ' Lifetime at ringing is the span from the estimated birth to this
                        ' record's date.
                        sLebensalter = GetZeitDifferenz(dtGeburtszeitpunkt.Value, dtDatum.Value)
                    End If

                    dFlugstrecke = 0
                    sZeitdifferenz = "000000"
                    iTagesdifferenz = 0
                    sFlugrichtung = ""
                    dwwFlugstrecke = 0
                    swwZeitdifferenz = "000000"
                    iwwTagesdifferenz = 0
                    swwFlugrichtung = ""

                    ' The ringing position is the place geometry, not the record's own xWGS84 and
                    ' yWGS84.
                    dBeringungLongitude = dLongitude
                    dBeringungLatitude = dLatitude

                    ' The first recovery's ww values are measured from the ringing position.
                    dPreviousLongitude = dBeringungLongitude
                    dPreviousLatitude = dBeringungLatitude

                    dWiederfundLongitude = 0
                    dWiederfundLatitude = 0
                ElseIf bBeringungFound Then
                    'Record is a Wiederfund
                    dWiederfundLongitude = dLongitude
                    dWiederfundLatitude = dLatitude

                    ' ww values measure from the previous row of the same ring. The totals below
                    ' measure from the ringing row.
                    dwwFlugstrecke = _App.NetObjects.GISFunctions.GetLengthFromWGS84(dPreviousLongitude, dPreviousLatitude, dWiederfundLongitude, dWiederfundLatitude)
                    dFlugstrecke = _App.NetObjects.GISFunctions.GetLengthFromWGS84(dBeringungLongitude, dBeringungLatitude, dWiederfundLongitude, dWiederfundLatitude)

                    If Not dtGeburtszeitpunkt.HasValue Then
                        sLebensalter = "000000"
                    Else
                        sLebensalter = GetZeitDifferenz(dtGeburtszeitpunkt.Value, dtDatum.Value)
                    End If

                    ' Distances are rounded to whole units before storage.
                    dFlugstrecke = System.Math.Round(dFlugstrecke, 0)
                    dwwFlugstrecke = System.Math.Round(dwwFlugstrecke, 0)

                    ' Total time since ringing. Example: ringed 2020-03-15 and found 2021-05-10
                    ' gives "010125" and 421 days.
                    If dtBeringungsdatum.HasValue And dtDatum.HasValue Then
                        sZeitdifferenz = GetZeitDifferenz(dtBeringungsdatum.Value, dtDatum.Value)
                    End If
                    If dtBeringungsdatum.HasValue And dtDatum.HasValue Then
                        iTagesdifferenz = GetTageDifferenz(dtBeringungsdatum.Value, dtDatum.Value)
                    End If
                    ' dtPreviousDatum is not reset per ring, but this branch needs
                    ' bBeringungFound, which means a row of the current ring was already processed
                    ' and set it.
                    If dtPreviousDatum.HasValue And dtDatum.HasValue Then
                        swwZeitdifferenz = GetZeitDifferenz(dtPreviousDatum.Value, dtDatum.Value)
                    End If
                    If dtPreviousDatum.HasValue And dtDatum.HasValue Then
                        iwwTagesdifferenz = GetTageDifferenz(dtPreviousDatum.Value, dtDatum.Value)
                    End If

                    ' Directions are text from GetFlugrichtung, or "-" for a zero angle or an
                    ' error.
                    sFlugrichtung = GetFlugrichtung(dBeringungLongitude, dBeringungLatitude, dWiederfundLongitude, dWiederfundLatitude)
                    swwFlugrichtung = GetFlugrichtung(dPreviousLongitude, dPreviousLatitude, dWiederfundLongitude, dWiederfundLatitude)
                Else
                    ' A recovery without a usable ringing row gets zeros and empty directions but
                    ' is still written below and flagged valid.
                    dFlugstrecke = 0
                    sZeitdifferenz = "000000"
                    iTagesdifferenz = 0
                    sFlugrichtung = ""
                    dwwFlugstrecke = 0
                    swwZeitdifferenz = "000000"
                    iwwTagesdifferenz = 0
                    swwFlugrichtung = ""
                End If

                ' Every processed row becomes the "previous" row for the next ww calculation,
                ' whether it is a ringing or a recovery.
                dPreviousLongitude = dLongitude
                dPreviousLatitude = dLatitude
                dtPreviousDatum = dtDatum

                ' One query object is created lazily and reused for every statement, with
                ' InitQuery loading each new SQL text.
                If oQuery Is Nothing Then
                    oQuery = New clsDBQuery(_App.Database.OLEDBConnection, Application.Database.OLEDBTransaction)
                End If

                ' An empty birth estimate becomes an SQL NULL literal instead of a formatted date.
                If IsDate(dtGeburtszeitpunkt) Then
                    sGeburtsdatum = Standard.Components.clsGlobalFunctions.FormatDate(dtGeburtszeitpunkt, _App.Database.OLEDBConnection, False, False)
                Else
                    sGeburtsdatum = "NULL"
                End If

                sbSQL.Clear()
                ' The LEFT JOIN left GUID_Daten_DatenZusatz empty when no tblDatenZusatz row
                ' exists yet, so an INSERT is needed. Otherwise the existing row is updated.
                If Standard.Components.clsGlobalFunctions.NZ(dRow("GUID_Daten_DatenZusatz"), "").ToString.Trim = "" Then
                    sbSQL.Append("INSERT INTO tblDatenZusatz (")
                    sbSQL.Append("GUID_Daten,")
                    sbSQL.Append("Zeitdifferenz,Tagesdifferenz,Flugstrecke,Flugrichtung,")
                    sbSQL.Append("wwZeitdifferenz,wwTagesdifferenz,wwFlugstrecke,wwFlugrichtung,")
                    sbSQL.Append("Geburt,Lebensalter,Flag_BatBaseDataValid")
                    sbSQL.Append(") VALUES (")
                    sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten, _App.Database.OLEDBConnection, ",", True) & ",")
                    sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatValue(sZeitdifferenz, True, True, "") & "," & Standard.Components.clsGlobalFunctions.FormatValue(iTagesdifferenz, False, False, "") & "," & Standard.Components.clsGlobalFunctions.FormatValue(dFlugstrecke, False, False, "") & "," & Standard.Components.clsGlobalFunctions.FormatValue(sFlugrichtung, True, True, "") & ",")
                    sbSQL.Append(Standard.Components.clsGlobalFunctions.FormatValue(swwZeitdifferenz, True, True, "") & "," & Standard.Components.clsGlobalFunctions.FormatValue(iwwTagesdifferenz, False, False, "") & "," & Standard.Components.clsGlobalFunctions.FormatValue(dwwFlugstrecke, False, False, "") & "," & Standard.Components.clsGlobalFunctions.FormatValue(swwFlugrichtung, True, True, "") & ",")
                    ' Flag_BatBaseDataValid is written as 1, which takes the record out of the set
                    ' picked by UpdateZusatzDataNonValid.
                    sbSQL.Append(sGeburtsdatum & "," & Standard.Components.clsGlobalFunctions.FormatValue(sLebensalter, True, True, "") & ",1")
                    sbSQL.Append(")")

                    oQuery.InitQuery(sbSQL.ToString)
                Else
                    ' The UPDATE writes the same columns as the INSERT, so both paths leave the
                    ' row in the same state.
                    sbSQL.Append("UPDATE tblDatenZusatz SET ")
                    sbSQL.Append("Zeitdifferenz=" & Standard.Components.clsGlobalFunctions.FormatValue(sZeitdifferenz, True, True, "") & ",Tagesdifferenz=" & Standard.Components.clsGlobalFunctions.FormatValue(iTagesdifferenz, False, False, "") & ",Flugstrecke=" & Standard.Components.clsGlobalFunctions.FormatValue(dFlugstrecke, False, False, "") & ",Flugrichtung=" & Standard.Components.clsGlobalFunctions.FormatValue(sFlugrichtung, True, True, "") & ",")
                    sbSQL.Append("wwZeitdifferenz=" & Standard.Components.clsGlobalFunctions.FormatValue(swwZeitdifferenz, True, True, "") & ",wwTagesdifferenz=" & Standard.Components.clsGlobalFunctions.FormatValue(iwwTagesdifferenz, False, False, "") & ",wwFlugstrecke=" & Standard.Components.clsGlobalFunctions.FormatValue(dwwFlugstrecke, False, False, "") & ",wwFlugrichtung=" & Standard.Components.clsGlobalFunctions.FormatValue(swwFlugrichtung, True, True, "") & ",")
                    sbSQL.Append("Geburt=" & sGeburtsdatum & ",Lebensalter=" & Standard.Components.clsGlobalFunctions.FormatValue(sLebensalter, True, True, "") & ",Flag_BatBaseDataValid=1")
                    sbSQL.Append(" WHERE GUID_Daten=" & Standard.Components.clsGlobalFunctions.FormatGUID(sGUID_Daten, _App.Database.OLEDBConnection, ",", True))

                    oQuery.InitQuery(sbSQL.ToString)
                End If

                ' Each record is written at once, so rows written before a later failure remain in
                ' the database unless the caller's transaction is rolled back.
                oQuery.ExecuteNonQuery()

            Next

            ' The second phase updates place data only after all records are written. Its progress
            ' reuses the same window with a new range and text.
            If slOrte.Count > 0 Then
                If ShowProgress Then
                    With oProgress
                        .MaxValue = slOrte.Count
                        .Value = 0
                        .InfoText = "Ortsdaten werden aktualisiert... Bitte warten..."
                    End With
                End If


                ' A cancel here leaves the record updates from the first phase in place.
                For Each sOrtGUID As String In slOrte
                    If ShowProgress Then
                        If oProgress.IsCancelClicked Then
                            If Windows.Forms.MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                If bReturn Then
                                    oProgress.CloseProgress()
                                    oProgress = Nothing
                                End If
                                Return True
                            Else
                                oProgress.IsCancelClicked = False
                            End If
                        End If
                        oProgress.PerformStep()
                    End If

                    ' The update of each place is delegated to the application's shared Functions
                    ' object.
                    Application.NetObjects.Functions.UpdateOrtsdaten(Application, sOrtGUID)

                Next

            End If


            ' Only a window this method created is closed. A caller's window is left open.
            If ShowProgress And bReturn Then
                oProgress.CloseProgress()
                oProgress = Nothing
            End If

            Return True
        Catch ex As Exception
            ' Runtime errors are exposed through LastQueryError in the same way as query errors.
            _LastQueryError = ex
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Estimates a birth date from the ringing date, the species' Geburt text and the age class.
    ''' The text plus "2000" must parse as a date, and only its month and day are used. Age classes
    ''' 1 to 5 always give the year before ringing. Classes 6 to 8 and 11 to 13 give the previous
    ''' year when ringed before June, and the ringing year otherwise. Example: month 6, day 15,
    ''' ringed 2021-07-10: class 7 gives 2021-06-15, class 3 gives 2020-06-15. Other classes, blank
    ''' text and errors give Nothing.
    ''' </summary>
    Private Function GetGeburtsZeitpunkt(ByVal Beringungsdatum As Date, ByVal Geburtszeitpunkt As String, ByVal ID_Alter As Integer) As Date?
        Dim dtDate As Date

        Try
            ' An age class of 0 means no age is known, so no estimate is made.
            If Geburtszeitpunkt.Trim = "" Or ID_Alter = 0 Then Return Nothing

            'Set Jahr auf 2000
            If Not IsDate(Geburtszeitpunkt & "2000") Then Return Nothing
            ' 2000 is a leap year, so a 29 February day parses. New Date then throws for a
            ' non-leap target year, and the Catch returns Nothing.
            dtDate = CDate(Geburtszeitpunkt & "2000")

            Select Case ID_Alter
                ' The inner Month > 5 test is always true in the Else branch, so both paths use
                ' the previous year.
                Case 1 To 5 'Kein Alter definiert
                    If Beringungsdatum.Month < 6 Then
                        Return New Date(Year(Beringungsdatum) - 1, dtDate.Month, dtDate.Day)
                    Else
                        If Month(Beringungsdatum) > 5 Then
                            Return New Date(Year(Beringungsdatum) - 1, dtDate.Month, dtDate.Day)
                        End If
                    End If

                ' Ringing before June places the birth in the previous season, ringing from June
                ' on places it in the same year.
                Case 6 To 8, 11 To 13
                    'Geburt im Juni und später
                    If Beringungsdatum.Month < 6 Then
                        Return New Date(Year(Beringungsdatum) - 1, dtDate.Month, dtDate.Day)
                    Else
                        If Month(Beringungsdatum) > 5 Then
                            Return New Date(Year(Beringungsdatum), dtDate.Month, dtDate.Day)
                        End If
                    End If

                ' These classes never get a birth estimate.
                Case 9 To 10
                    Return Nothing
                Case Else
                    'Unbekannt
                    Return Nothing
            End Select

            ' Not reached for classes 1 to 8 and 11 to 13, whose If and Else branches both return.
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Returns the span between two dates as years, months and days, each at least two digits,
    ''' concatenated. The order of the arguments does not matter. Example: 2020-03-15 to 2021-05-10
    ''' gives 1 year (2021-03-15), then 1 month (2021-05-15 would pass the end), then 25 days, so
    ''' "010125". A span of 100 years or more gives a longer string. Errors give "000000".
    ''' </summary>
    Private Function GetZeitDifferenz(ByVal Date1 As Date, ByVal Date2 As Date) As String
        Dim MyDate1, MyDate2 As Date
        Dim iDays, iMonths, iYears As Integer
        Dim sDays, sMonths, sYears As String

        Try
            ' Ordering the dates first keeps all three parts non-negative.
            If Date1 < Date2 Then
                MyDate1 = Date1
                MyDate2 = Date2
            Else
                MyDate1 = Date2
                MyDate2 = Date1
            End If

            'Get number of whole years
            iYears = Math.Abs(DateDiff(DateInterval.Year, MyDate1, MyDate2))
            ' DateDiff counts calendar-year boundaries, so one is subtracted when the anniversary
            ' has not been reached yet.
            If DateAdd(DateInterval.Year, iYears, MyDate1) > MyDate2 Then
                iYears -= 1
            End If

            'Add the complete years, then get the months.
            MyDate1 = DateAdd(DateInterval.Year, iYears, MyDate1)
            ' Months are counted from the date moved forward by whole years. The same overshoot
            ' correction follows.
            iMonths = Math.Abs(DateDiff(DateInterval.Month, MyDate1, MyDate2))
            If DateAdd(DateInterval.Month, iMonths, MyDate1) > MyDate2 Then
                iMonths -= 1
            End If

            'Add the complete months, then get the days.
            MyDate1 = DateAdd(DateInterval.Month, iMonths, MyDate1)
            ' The remaining days fill the gap between the date moved forward by whole months and
            ' the later date.
            iDays = Math.Abs(DateDiff(DateInterval.Day, MyDate1, MyDate2))

            sDays = iDays.ToString
            sMonths = iMonths.ToString
            sYears = iYears.ToString

            ' Each part is padded to two digits so the parts stay in fixed positions, as in
            ' "010125".
            If sDays.Length < 2 Then sDays = "0" & sDays
            If sMonths.Length < 2 Then sMonths = "0" & sMonths
            If sYears.Length < 2 Then sYears = "0" & sYears

            ' Order is years, months, days.
            Return sYears & sMonths & sDays
        Catch ex As Exception
            Return "000000"
        End Try

    End Function

    ''' <summary>
    ''' Absolute number of calendar days between the dates, so the order of the arguments does not
    ''' matter. Example: 2020-03-15 and 2021-05-10 give 421.
    ''' </summary>
    Private Function GetTageDifferenz(ByVal Date1 As Date, ByVal Date2 As Date) As Integer
        Dim iDays As Integer

        Try

            'Get number of days between date1 and date2
            iDays = Math.Abs(DateDiff(DateInterval.Day, Date1, Date2))

            Return iDays
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Turns a start and end point into a compass direction text using the application's GIS
    ''' helpers. Both a zero angle and any error yield "-".
    ''' </summary>
    Private Function GetFlugrichtung(ByVal xStart As Double, ByVal yStart As Double, ByVal xEnde As Double, ByVal yEnde As Double) As String
        Dim dAngle As Double

        Try

            'Calculate the angle between start and end point
            dAngle = _App.NetObjects.GISFunctions.GetAngle(xStart, yStart, xEnde, yEnde)
            ' A zero angle from GetAngle is reported as "-" and never passed on to
            ' GetDirectionText.
            If dAngle = 0 Then
                Return "-"
            End If

            'Calculate the main directions like N,NNE,NE etc.
            Return _App.NetObjects.GISFunctions.GetDirectionText(dAngle)

        Catch ex As Exception
            Return "-"
        End Try
    End Function
#End Region

End Class
