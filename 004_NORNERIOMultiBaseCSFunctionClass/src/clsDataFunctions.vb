' Batch-processes observation records given by GUID in one of two modes chosen by WorkMode. One
' mode rewrites stored MTB and MTBQ values recomputed from each record's WGS84 coordinates; the
' other links records without a place to a place record, shared by records with equal name,
' coordinates, MTB and Raster. DoWork is the only public entry: it opens the connection if it is
' closed, then StartWork shows a progress form sized to the GUID list, resets the place caches and
' may begin a transaction. Each worker finishes through StopWork, which commits or rolls back and
' closes the form. Application, UseTransaction and the GUID list must be set first.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports System.Windows.Forms

Public Class clsDataFunctions

    Enum eWorkMode
        Renew_MTB_MTBQ = 1
        Convert_Single_Places_To_Geometries = 2
    End Enum

    Private _App As New clsApplication
    ''' <summary>
    ''' Add_GUID_Daten keeps entries trimmed and free of duplicates, but the GUID_Daten setter
    ''' accepts any list as given; both workers iterate it in order.
    ''' </summary>
    Private _GUID_Daten As New List(Of String)
    Private _Fundpunkt As New clsFundpunkt
    Private _hWnd_Owner As Integer = 0
    Private WithEvents _Progress As frmProgressStyle = Nothing
    Private _CancelRequested As Boolean = False

    ''' <summary>
    ''' Maps an upper-cased key of place name, six-decimal coordinates, MTB and Raster to the GUID
    ''' of a place created during the current run, so later records with the same key reuse that
    ''' place instead of creating another.
    ''' </summary>
    Private _HashTable_Orte As Hashtable
    ''' <summary>
    ''' Maps a place GUID to the Region|Biotop|Hoehe key last written for it, used to detect when a
    ''' matching record brings different detail data.
    ''' </summary>
    Private _HashTable_Details As Hashtable

    ''' <summary>
    ''' Must be set before DoWork: StartWork begins the transaction and StopWork commits or rolls
    ''' back only when this is True, so changing it during a run would leave the two unmatched.
    ''' </summary>
    Private _UseTransaction As Boolean = False

    Private _Modus As eWorkMode = eWorkMode.Renew_MTB_MTBQ

#Region "Properties"

    Public Property WorkMode As eWorkMode
        Set(value As eWorkMode)
            _Modus = value
        End Set
        Get
            Return _Modus
        End Get
    End Property

    Public Property Application As clsApplication
        Set(value As clsApplication)
            _App = value
        End Set
        Get
            Return _App
        End Get
    End Property

    Public Property hWnd_Owner As Integer
        Set(value As Integer)
            _hWnd_Owner = value
        End Set
        Get
            Return _hWnd_Owner
        End Get
    End Property

    Public Property UseTransaction As Boolean
        Set(value As Boolean)
            _UseTransaction = value
        End Set
        Get
            Return _UseTransaction
        End Get
    End Property

    Public Property GUID_Daten As List(Of String)
        Set(value As List(Of String))
            _GUID_Daten = value
        End Set
        Get
            Return _GUID_Daten
        End Get
    End Property

    ''' <summary>
    ''' Trims the GUID and adds it only if it is not already listed; returns True for an
    ''' already-listed GUID too, and False only when an exception occurs, such as a Nothing argument
    ''' failing on Trim.
    ''' </summary>
    Public Function Add_GUID_Daten(ByVal GUID_Daten As String) As Boolean
        Try

            If _GUID_Daten.Contains(GUID_Daten.Trim) = False Then _GUID_Daten.Add(GUID_Daten.Trim)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Mirror of Add_GUID_Daten: removes the trimmed GUID if present, and also returns True when it
    ''' was absent.
    ''' </summary>
    Public Function Remove_GUID_Daten(ByVal GUID_Daten As String) As Boolean
        Try

            If _GUID_Daten.Contains(GUID_Daten.Trim) = True Then _GUID_Daten.Remove(GUID_Daten.Trim)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function Clear() As Boolean
        _GUID_Daten.Clear()

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Prepares a run; any exception here is swallowed, so DoWork continues into the worker
    ''' regardless.
    ''' </summary>
    Private Sub StartWork(Title As String)
        Try
            ' Reuses a progress form that is still open, otherwise creates one.
            If _Progress Is Nothing Then _Progress = New frmProgressStyle(False)

            With _Progress
                .KryptonManager = _App.System.KryptonManager
                .Title = _App.Version.AppTitle
                .hWndOwner = _App.System.hwnd
                .AllowCancel = True
                .InfoText = Title
                .MinValue = 0
                ' One step per listed GUID; in the MTB mode steps come from blank GUIDs and from
                ' returned rows, so the bar reaches the maximum only when each GUID yields exactly
                ' one row.
                .MaxValue = _GUID_Daten.Count
                .Value = 0
                .Increment = 1
                .Show()
            End With
            _CancelRequested = False

            ' Fresh caches per run, so places cached by an earlier run are not reused by key.
            _HashTable_Orte = New Hashtable
            _HashTable_Details = New Hashtable

            If _UseTransaction Then _App.Database.BeginTransaction()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Ends a run; the workers pass True only on their success paths.
    ''' </summary>
    Private Sub StopWork(Commit As Boolean)
        Try
            If UseTransaction Then
                If Commit Then
                    _App.Database.CommitTransaction()
                Else
                    _App.Database.RollbackTransaction()
                End If
            End If

            ' Closing and clearing the form lets the next StartWork create a new one.
            If _Progress Is Nothing = False Then
                _Progress.CloseProgress()
                _Progress = Nothing
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns False without starting anything when there is no OLE DB connection or WorkMode holds
    ''' a value outside the enum; otherwise returns the worker's result, which is True only when the
    ''' worker reached StopWork(True).
    ''' </summary>
    Public Function DoWork() As Boolean
        Try
            If _App.Database.OLEDBConnection Is Nothing Then Return False

            ' Opens the connection only if it is fully closed; other states pass through
            ' unchanged.
            If _App.Database.ConnState = ConnectionState.Closed Then _App.Database.OpenConnection()

            Select Case _Modus
                Case eWorkMode.Renew_MTB_MTBQ
                    StartWork("Messtischblätter und -quadranten werden korrigiert... Bitte warten...")

                    Return DoWork_Renew_MTB_MTBQ()

                Case eWorkMode.Convert_Single_Places_To_Geometries
                    StartWork("Einzelorte werden konvertiert... Bitte warten...")

                    Return DoWork_ConvertToSavedPlaces()

            End Select

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

#Region "Renew MTB/MTBQ"

    ''' <summary>
    ''' Collects formatted GUIDs into a comma-separated IN list and hands each batch to
    ''' DoWork_Renew_MTB_MTBQ_Ext, so the table is queried in chunks rather than once per record.
    ''' </summary>
    Private Function DoWork_Renew_MTB_MTBQ() As Boolean
        Dim oSB As New Text.StringBuilder

        Try
            For Each GUID_Daten As String In _GUID_Daten
                ' Cancel prompt: answering No clears the flag and the loop continues; Yes rolls
                ' back the run and returns False. The same prompt appears in the other loops.
                If _Progress.IsCancelClicked = True Then
                    If MessageBox.Show("Möchten Sie die Konvertierung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        _Progress.IsCancelClicked = False
                    Else
                        StopWork(False)
                        Return False
                    End If
                End If

                ' Blank GUIDs are counted on the progress bar and never reach the query.
                If GUID_Daten.Trim = "" Then
                    _Progress.PerformStep()
                    Continue For
                End If

                ' The first entry gets no leading comma; later ones are prefixed with one.
                If oSB.ToString = "" Then
                    oSB.Append(NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID(GUID_Daten.Trim, _App.Database.OLEDBConnection, ",", True))
                Else
                    oSB.Append("," & NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID(GUID_Daten.Trim, _App.Database.OLEDBConnection, ",", True))
                End If

                ' A batch is sent as soon as the list exceeds 3200 characters, so each statement's
                ' IN list holds at most 3200 characters plus one entry; the builder is then
                ' emptied for the next batch.
                If oSB.ToString.Length > 3200 Then
                    DoWork_Renew_MTB_MTBQ_Ext("SELECT xWGS84,yWGS84,MTB,MTBQ,ID_Daten FROM tblDaten WHERE GUID_Daten IN (" & oSB.ToString & ")")
                    oSB.Clear()
                End If

            Next

            'Letzten SQL-Auszug verarbeiten
            If oSB.Length > 0 AndAlso DoWork_Renew_MTB_MTBQ_Ext("SELECT xWGS84,yWGS84,MTB,MTBQ,ID_Daten FROM tblDaten WHERE GUID_Daten IN (" & oSB.ToString & ")") = False Then
                ' Any remaining partial batch runs after the loop; if it fails or is cancelled,
                ' the whole run rolls back.
                StopWork(False)
                Return False
            End If

            oSB.Clear()

            ' Reached when all batches are done; commits if a transaction was started.
            StopWork(True)

            Return True
        Catch ex As Exception
            StopWork(False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Runs one batch SELECT and, for each row, recomputes MTB and MTBQ from the stored WGS84
    ''' point, writing only rows whose values differ. Returns False on cancel or on any exception,
    ''' without calling StopWork itself.
    ''' </summary>
    Private Function DoWork_Renew_MTB_MTBQ_Ext(sSQL As String) As Boolean
        Try

            ' Passes the run's transaction object, so reads and updates belong to that transaction
            ' when one is active.
            Dim oDS As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)

            For Each al_Row As DataRow In oDS.Tables(0).Rows
                If _Progress.IsCancelClicked = True Then
                    If MessageBox.Show("Möchten Sie die Konvertierung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        _Progress.IsCancelClicked = False
                    Else

                        Return False
                    End If
                End If

                ' NZ turns null coordinates into 0; rows where both x and y are 0 have no point
                ' and are left unchanged, though they still count on the progress bar.
                If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(al_Row.Item("xWGS84"), 0) <> 0 Or NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(al_Row.Item("yWGS84"), 0) <> 0 Then
                    Dim oFundpunkt As New clsFundpunkt
                    oFundpunkt.SetNewFundpunkt(NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(al_Row.Item("xWGS84"), 0), NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(al_Row.Item("yWGS84"), 0), 4326)

                    'Falls bereits enthalten die Punkte überspringen
                    If oFundpunkt.TK25Raster <> NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(al_Row.Item("MTB"), 0) Or oFundpunkt.TK25Quadrant <> NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(al_Row.Item("MTBQ"), 0) Then

                        ' An update is issued when either value differs, and it always writes MTB,
                        ' MTBQ and Date_Changed together, keyed by ID_Daten.
                        Dim Raster As String = "UPDATE tblDaten SET MTB=" & oFundpunkt.TK25Raster & ",MTBQ=" & oFundpunkt.TK25Quadrant & ",Date_Changed=" & NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatDate(Now, _App.Database.OLEDBConnection, False) & " WHERE ID_Daten=" & NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.NZ(al_Row.Item("ID_Daten"), 0)
                        _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, Raster, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction)
                    End If

                End If
                ' One step per returned row, whether or not it was updated.
                _Progress.PerformStep()
            Next

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Convert Single Places To Geometries"

    ''' <summary>
    ''' For each listed GUID, loads the observation, skips it when it already has a place, and
    ''' otherwise asks GetGUID_Ort for a place and saves the link; an "ERR" answer aborts and rolls
    ''' back the whole run.
    ''' </summary>
    Private Function DoWork_ConvertToSavedPlaces() As Boolean
        Try
            ' Resets the caches here too, so place reuse is limited to this call.
            _HashTable_Orte = New Hashtable
            _HashTable_Details = New Hashtable

            For Each GUID_Daten As String In _GUID_Daten
                If _Progress.IsCancelClicked = True Then
                    If MessageBox.Show("Möchten Sie die Konvertierung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                        _Progress.IsCancelClicked = False
                    Else
                        StopWork(False)
                        Return False
                    End If
                End If


                Dim oBeobachtung As New clsBeobachtung(_App, GUID_Daten)

                ' Records that are already linked continue without a progress step.
                If oBeobachtung.GUID_Ort.Trim <> "" Then
                    'Die Datensätze welchen bereits einem Ort zugeordnet sind, überspringen!
                    Continue For
                End If


                Dim sTempGUID_Ort As String = GetGUID_Ort(oBeobachtung)
                ' "ERR" is GetGUID_Ort's exception marker; an empty string means no place applies,
                ' and the record is left as it is.
                If sTempGUID_Ort.Trim = "ERR" Then
                    StopWork(False)
                    Return False
                ElseIf sTempGUID_Ort.Trim <> "" Then
                    ' Keeps the record's current Flag_Basisort while setting the place.
                    oBeobachtung.Set_GUID_Ort(sTempGUID_Ort, oBeobachtung.Flag_Basisort)
                    oBeobachtung.Store(True)
                End If
                _Progress.PerformStep()
            Next

            StopWork(True)
            Return True

        Catch ex As Exception
            StopWork(False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns an existing or newly stored place GUID; returns "" when the record has no usable
    ''' location or storing a new place fails, and "ERR" on any exception. Because AndAlso binds
    ''' tighter than OrElse, the early exit applies when MTB, x and y are all 0, or when the name is
    ''' blank: MTB 5 with a blank name returns "".
    ''' </summary>
    Private Function GetGUID_Ort(oBeobachtung As clsBeobachtung) As String
        Try
            'Bereits einen vorhandenen Ort anhand des Namens suchen:
            'Prüfen ob ein Ort angegeben wurde
            If oBeobachtung.MTB = 0 AndAlso oBeobachtung.xWGS84 = 0 AndAlso oBeobachtung.yWGS84 = 0 OrElse oBeobachtung.Ortsbezeichnung.Trim = "" Then
                'Keine Geometrie zugewiesen
                Return ""
            End If

            ' Coordinates are rounded to six decimals for the key, so 7.1234567 and 7.1234571 both
            ' become "7.123457" and share a place.
            Dim sxWGS84 As String = Format(CDbl(oBeobachtung.xWGS84), "0.000000").Trim
            Dim syWGS84 As String = Format(CDbl(oBeobachtung.yWGS84), "0.000000").Trim

            ' The key is upper-cased, so names differing only in case map to the same place.
            Dim sKeyOrte As String = oBeobachtung.Ortsbezeichnung.Trim & "|" & sxWGS84 & "|" & syWGS84 & "|" & oBeobachtung.MTB.ToString & "|" & oBeobachtung.Raster.ToString
            sKeyOrte = sKeyOrte.ToUpper.Trim
            ' Compared with the cached detail key to decide whether a reused place needs updating.
            Dim sKeyDetails As String = oBeobachtung.Region.Trim & "|" & oBeobachtung.Biotop.Trim & "|" & oBeobachtung.Hoehe.ToString.Trim
            sKeyDetails = sKeyDetails.ToUpper.Trim


            Dim sTempGUID_Ort As String = ""

            If _HashTable_Orte.ContainsKey(sKeyOrte) Then
                'Ort bereits zugeordnet
                sTempGUID_Ort = _HashTable_Orte.Item(sKeyOrte)

                'Prüfen ob die Detail-Daten sich geändert haben, falls ja den Ort aktualisieren
                Dim TempDetails As String = _HashTable_Details.Item(sTempGUID_Ort)
                ' On a difference, Biotop and Region on the place are replaced only by a longer
                ' observation value. For example, place "Wald" with observation "Mischwald" gives
                ' "Mischwald", while a shorter value never overwrites. Hoehe is taken whenever the
                ' place has none.
                If TempDetails <> sKeyDetails Then
                    Dim oOrt As New clsOrt(_App, sTempGUID_Ort, False)

                    With oOrt
                        If .Biotop.Trim.Length < oBeobachtung.Biotop.Trim.Length Then .Biotop = oBeobachtung.Biotop.Trim
                        If .Region.Trim.Length < oBeobachtung.Region.Trim.Length Then .Region = oBeobachtung.Region.Trim

                        If .Hoehe Is Nothing Then
                            .Hoehe = oBeobachtung.Hoehe
                        ElseIf oBeobachtung.Hoehe Is Nothing = False Then
                            If .Hoehe.ToString.Trim.Length < oBeobachtung.Hoehe.ToString.Trim.Length Then .Hoehe = oBeobachtung.Hoehe
                        End If

                        ' After a successful store, the cache holds this observation's detail key.
                        ' Remove precedes Add because Hashtable.Add throws on an existing key.
                        If .Store() = True Then
                            'Ort aktualisiert
                            _HashTable_Details.Remove(sTempGUID_Ort)
                            _HashTable_Details.Add(sTempGUID_Ort, sKeyDetails)
                        End If

                    End With
                End If


                ' The cached GUID is returned even if the update could not be stored.
                Return sTempGUID_Ort
            End If

            ' No cached match, so a new place is built. It uses the WGS84 point with the record's
            ' tolerance if either coordinate is nonzero; otherwise it uses MTB with Raster, or 0
            ' when Raster is not positive, copying the tolerance only if it is positive.
            Dim oNewOrt As New clsOrt(_App, "", False)

            With oNewOrt
                .Ortsbezeichnung = oBeobachtung.Ortsbezeichnung
                If oBeobachtung.xWGS84 <> 0 Or oBeobachtung.yWGS84 <> 0 Then
                    .SetNewOrtWGS84(oBeobachtung.xWGS84, oBeobachtung.yWGS84, oBeobachtung.ID_Toleranz)
                ElseIf oBeobachtung.Raster > 0 Then
                    .SetNewOrtTK25(oBeobachtung.MTB, oBeobachtung.Raster)
                    If oBeobachtung.ID_Toleranz > 0 Then .ID_Toleranz = oBeobachtung.ID_Toleranz
                Else
                    .SetNewOrtTK25(oBeobachtung.MTB, 0)
                    If oBeobachtung.ID_Toleranz > 0 Then .ID_Toleranz = oBeobachtung.ID_Toleranz
                End If

                .Biotop = oBeobachtung.Biotop.Trim
                .Region = oBeobachtung.Region.Trim
                .Hoehe = oBeobachtung.Hoehe

                If .Store = True Then
                    'Erfolgreich gespeichert
                    sTempGUID_Ort = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatGUID_Std(.GUID_Ort)
                    ' The key was checked as absent above, so this Add cannot collide.
                    _HashTable_Orte.Add(sKeyOrte, sTempGUID_Ort)
                    _HashTable_Details.Remove(sTempGUID_Ort)
                    _HashTable_Details.Add(sTempGUID_Ort, sKeyDetails)
                    Return sTempGUID_Ort
                End If
            End With

            ' Reached when storing the new place fails; the observation then stays without a place
            ' and nothing is cached.
            Return ""
        Catch ex As Exception
            Return "ERR"
        End Try

    End Function

#End Region

End Class
