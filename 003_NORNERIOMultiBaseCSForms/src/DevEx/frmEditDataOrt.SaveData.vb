' Writes one field value to a selection of places. The value is either typed into the form or
' computed per place for height and tolerance class. SaveData drives the flow: it reads the value
' from the form or from its arguments, then drops places that are locked, lack edit rights, belong
' to another owner, have locked observations or are already in service. The remaining GUIDs go in
' length-limited batches to SaveDataEx, CalcHoehe or CalcToleranz. OrteMitWert lets the user keep
' existing height or tolerance values before a recalculation. The help, OK and popup handlers call
' SaveData or switch its buttons.
Imports System.Text
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Filtering
Imports NORNERIO.MultiBaseCS.BaseClasses.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Assistents.DevEx
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.clsFunctions
Imports DevExpress.XtraEditors
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Public Class frmEditDataOrt
    Inherits frmBase

    Public Delegate Sub DataSavedEventHandler()

    ''' <summary>
    ''' Returns True when the save pass completes, and False when the user leaves a prompt or
    ''' CheckDeleteData refuses the value. Failures are logged and rethrown wrapped in a new
    ''' exception. A DataField above Undefined with IsIntern False is a direct apply: NewValue is
    ''' stored as given and the footer buttons are not touched. With IsIntern True, or with no
    ''' field, the field comes from EditDataField and the value is read from the form.
    ''' </summary>
    Public Function SaveData(Optional DataField As eEditDataFieldOrte = eEditDataFieldOrte.Undefined, Optional NewValue As String = "", Optional IsIntern As Boolean = False) As Boolean
        Dim _DirectApply As Boolean = False
        Dim _HasSaveData As Boolean = False
        Dim _ProgressTask As IProgressTask = Nothing
        Dim _GUIDs_Edit As New List(Of String)
        Dim _EditField As eEditDataFieldOrte = eEditDataFieldOrte.Undefined
        ' Collects one line per category of skipped places for the closing warning.
        Dim _NoSaveDataReason As String = ""         'Wenn Features nicht gespeichert werden, z.B. weil der Benuser kein Recht zum Editieren hat oder der Ort gelockt ist, wird hier der Grund reingeschrieben.
        Dim _sGUIDs_Save As New System.Text.StringBuilder
        Dim _DateChanged As String = ""
        Dim _GUID_Ort_UserChanged As String = ""
        Dim _NoSaveDataCount As Integer = 0
        ' Despite its name, this stays True only when a GUID passes every check, and only then is
        ' the GUID queued for editing.
        Dim _ReadOnlyInModus As Boolean = False
        ' Records that the locks were disabled inside an open transaction, so the Catch block
        ' knows it must re-enable them and roll back.
        Dim _LocksDisabled As Boolean = False

        Try
            _EditField = Me.EditDataField

            ' The help button passes IsIntern True, so a calculation it starts still runs through
            ' the form-reading branch below and not through the direct apply.
            If DataField > eEditDataFieldOrte.Undefined And Not IsIntern Then
                _EditField = DataField
                _DirectApply = True
            End If

            If Not _DirectApply Then
                ' The footer buttons stay disabled for the whole save, and the Finally block
                ' enables them again even after an error.
                FormFooter.ApplyButtonEnabled = False
                FormFooter.OKButtonEnabled = False
                FormFooter.CancelButtonEnabled = False
            Else
                _GUID_Ort_UserChanged = NewValue
            End If

            ' A single timestamp, formatted for the current connection, is shared by every batch,
            ' so all rows changed in one save carry the same change date.
            _DateChanged = FormatDate(Now, _App.Database.OLEDBConnection, False)

            If Not _DirectApply Then
                Select Case _EditField
                    ' These fields read the free text box, while the field groups below read the
                    ' picker value; the second argument to CheckDeleteData differs between the
                    ' groups.
                    Case eEditDataFieldOrte.Orttyp, eEditDataFieldOrte.GebuehrenPflichtig, eEditDataFieldOrte.Artikelname, eEditDataFieldOrte.OrtWeiterePersonen, eEditDataFieldOrte.RadioaktiveStrahlung
                        _GUID_Ort_UserChanged = txtWertText.Value
                        If Not CheckDeleteData(_GUID_Ort_UserChanged, False) Then Return False
                    Case eEditDataFieldOrte.Konzessionszahl, eEditDataFieldOrte.Bemerkungen_Gemeinde, eEditDataFieldOrte.OrtName_Ort, eEditDataFieldOrte.Gefaehrdung, eEditDataFieldOrte.Naturraum, eEditDataFieldOrte.Makrorelief, eEditDataFieldOrte.Mikrorelief, eEditDataFieldOrte.Niederschlag, eEditDataFieldOrte.ZusatzInfoLAWAOrt, eEditDataFieldOrte.Bewertung, eEditDataFieldOrte.Bodentyp, eEditDataFieldOrte.LandnutzungDaten, eEditDataFieldOrte.ObjektartDesCodes, eEditDataFieldOrte.Exposition, eEditDataFieldOrte.Hangneigung, eEditDataFieldOrte.Geologie, eEditDataFieldOrte.Bemerkungen_Ort
                        _GUID_Ort_UserChanged = If(txtWert.Value?.ToString(), "")
                        If Not CheckDeleteData(_GUID_Ort_UserChanged, True) Then Return False
                    Case eEditDataFieldOrte.Gemeinde, eEditDataFieldOrte.Datenauswertespalte_Ort_1, eEditDataFieldOrte.Datenauswertespalte_Ort_2, eEditDataFieldOrte.Datenauswertespalte_Ort_3, eEditDataFieldOrte.Datenauswertespalte_Ort_4
                        _GUID_Ort_UserChanged = If(txtWert.Value?.ToString(), "")
                        If Not CheckDeleteData(_GUID_Ort_UserChanged, False) Then Return False
                    Case eEditDataFieldOrte.Toleranz
                        ' The CALCTOLERANZ marker is kept as the value so that later branches
                        ' compute tolerance per place and do not store the marker text.
                        If NewValue = "CALCTOLERANZ" Then
                            _GUID_Ort_UserChanged = NewValue
                        Else
                            _GUID_Ort_UserChanged = txtWertText.Value
                            If Not CheckDeleteData(_GUID_Ort_UserChanged, True) Then Return False
                        End If
                    Case eEditDataFieldOrte.Hoehe
                        ' The CALCHOEHE marker works the same way for the height field.
                        If NewValue = "CALCHOEHE" Then
                            _GUID_Ort_UserChanged = NewValue
                        Else
                            _GUID_Ort_UserChanged = txtWertText.Value
                            If Not CheckDeleteData(_GUID_Ort_UserChanged, True) Then Return False
                        End If
                End Select
            Else
                _GUID_Ort_UserChanged = NewValue
            End If

            ' Lock results from an earlier save are discarded before the lock and rights services
            ' are queried again for the current selection.
            _GUID_Ort_Locked.Clear()
            _GUID_Ort_NoRight.Clear()
            _GUID_Ort_Other_Owner = Nothing
            _GUID_Ort_GUID_Daten_Locked = Nothing
            _GUID_Ort_In_Service = Nothing

            ' The whole selection is handed to the lock and editable-item services, and the next
            ' two lines read back which GUIDs are locked or not editable.
            _App.NetObjects.LockItems.Items(eLockEntity.GUID_Ort) = _GUID_Ort
            _App.NetObjects.EditableItems.Items(eEditableEntity.GUID_Ort) = _GUID_Ort

            _GUID_Ort_Locked = _App.NetObjects.LockItems.Locked_Items(eLockEntity.GUID_Ort)
            _GUID_Ort_NoRight = _App.NetObjects.EditableItems.No_Editable_Items(eLockEntity.GUID_Ort)

            For Each strGUID In _GUID_Ort
                'Prüfung ob die GUID gesperrt bzw. kein Benutzerrecht besteht
                _ReadOnlyInModus = True

                ' Locks are ignored here when CanDisbaleLockStatus allows this field, because the
                ' save then disables those locks inside a transaction.
                If Not CanDisbaleLockStatus(_EditField) Then
                    If Me.GUID_Ort_Locked.Contains(strGUID) Then _ReadOnlyInModus = False
                End If

                If _ReadOnlyInModus Then
                    If Me.GUID_Ort_NoRight.Contains(strGUID) Then _ReadOnlyInModus = False
                End If

                If _ReadOnlyInModus Then
                    If Me.GUID_Ort_Other_Owner.Contains(strGUID) Then _ReadOnlyInModus = False
                End If

                If _ReadOnlyInModus Then
                    _GUIDs_Edit.Add(strGUID)
                End If
            Next

            ' For fields that CanEditDataWithLockedGUIDDaten rejects, places whose observations
            ' are locked are taken out of the edit list.
            If Not CanEditDataWithLockedGUIDDaten(_EditField) Then
                For Each strGUID In Me.GUID_Ort_GUID_Daten_Locked
                    'Sperre: Alle Beobachtungen müssen entsperrt werden
                    If _GUIDs_Edit.Contains(strGUID) Then
                        _GUIDs_Edit.Remove(strGUID)
                    End If
                Next
            End If

            ' Only a concession value of "0" (compared trimmed and lower-cased) excludes places
            ' that are already in service; any other field or value leaves the list as it is.
            If _EditField <> eEditDataFieldOrte.Konzessionszahl Then
            Else
                If _GUID_Ort_UserChanged.Trim().ToLower = "0" Then
                    For Each strGUID In Me.GUID_Ort_In_Service
                        If _GUIDs_Edit.Contains(strGUID) Then
                            _GUIDs_Edit.Remove(strGUID)
                        End If
                    Next
                End If
            End If

            '************************************************************************************************************************************
            'ID_Toleranz, Hoehe
            '************************************************************************************************************************************
            Dim _bReplaceExisting As Boolean = _GUID_Ort_UserChanged = "CALCHOEHE" OrElse _GUID_Ort_UserChanged = "CALCTOLERANZ"
            Dim _sCaption As String = ""
            Dim _sText As String = ""

            If _bReplaceExisting AndAlso _GUIDs_Edit.Count > 0 Then
                '************************************************************************************************************************************
                'Berechnung der aktuell im Arbeitsgebiet befindlichen Orte, die bereits einen Höhen- bzw. Toleranzwert besitzen. Diese
                'Orte können dann über die Meldung ausgenommen werden.
                '************************************************************************************************************************************
                Dim _tmpGUIDs_WithValue As HashSet(Of String) = OrteMitWert(_EditField, _GUIDs_Edit)

                If _tmpGUIDs_WithValue.Count > 0 Then
                    _sCaption = If(_EditField = eEditDataFieldOrte.Hoehe, "eine Höhe", "eine Toleranz")

                    _sText = If(_tmpGUIDs_WithValue.Count = 1, "1 der " & _GUIDs_Edit.Count & " Orte hat", _tmpGUIDs_WithValue.Count & " der " & _GUIDs_Edit.Count & " Orte haben") & " bereits " & _sCaption & "." & vbCrLf & vbCrLf & "Sollen die vorhandenen Werte überschrieben werden?" & vbCrLf & vbCrLf & "Ja: alle Orte neu berechnen" & vbCrLf & "Nein: nur Orte ohne Wert berechnen"

                    Dim _MBResult As Windows.Forms.DialogResult = clsTaskDialog.ZeigeMeldung(Nothing, "Vorhandene Werte überschreiben?", _sText, _App.Version.AppTitle, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

                    Select Case _MBResult
                        Case DialogResult.Yes
                            'Alles OK, durchführen
                        Case DialogResult.No
                            'Ort ohne Wert
                            _GUIDs_Edit.RemoveAll(Function(s) _tmpGUIDs_WithValue.Contains(FormatGUID_Std(s)))
                        Case Else
                            Return False
                    End Select
                End If
            End If
            '************************************************************************************************************************************

            If _bReplaceExisting AndAlso _GUIDs_Edit.Count > 0 Then
                With FormFooter
                    .ProgressValue = 0
                    .ProgressMinimum = 0
                    .ProgressMaximum = _GUIDs_Edit.Count
                    .ProgressStep = 1
                    .ProgressVisible = True
                    .CancelButtonEnabled = True
                End With

                BerechnungStarten()
            ElseIf _GUIDs_Edit.Count > 5 Then
                If _DirectApply Then
                    'Löst die alten ShowMessage Progressbar aus
                    _ProgressTask = ProgressService.Start(New clsProgressInfo() With {
                        .Value = 0,
                        .MinValue = 0,
                        .MaxValue = _GUID_Ort.Count,
                        .Increment = 1,
                        .Title = _App.Version.AppTitle,
                        .InfoText = "Die Daten werden gespeichert... Bitte warten...",
                        .AllowCancel = False,
                        .CancelFrage = "Möchten Sie die Verarbeitung wirklich abbrechen?"
                    })
                Else
                    'Löst die neue FormFooter ProgressBar aus
                    With FormFooter
                        .ProgressValue = 0
                        .ProgressMinimum = 0
                        .ProgressMaximum = _GUID_Ort.Count
                        .ProgressStep = 1
                        .ProgressVisible = True
                    End With
                End If
            End If

            ' The transaction starts before the flag is set, and the locked GUIDs are loaded back
            ' into the lock service, so exactly those locks are disabled while writing.
            If CanDisbaleLockStatus(_EditField) Then
                'Locks für Orte entfernen
                _App.Database.BeginTransaction()
                _LocksDisabled = True
                _App.NetObjects.LockItems.Clear_GUID_Items(eLockEntity.GUID_Ort)
                _App.NetObjects.LockItems.Items(eLockEntity.GUID_Ort) = _GUID_Ort_Locked
                _App.NetObjects.LockItems.Items_Disable_Lock(eLockEntity.GUID_Ort, False)
            End If

            ' GUIDs are joined into one comma-separated list and flushed as a single statement
            ' once the list grows past MaxQueryLength or the last GUID is reached. Example: 3
            ' short GUIDs produce one call at index 2 containing all three.
            For i = 0 To _GUIDs_Edit.Count - 1
                'Strings zusammenbauen um später in einem einzigen SQL-Befehl abspeichern zu können
                If _sGUIDs_Save.ToString.Trim() = "" Then
                    _sGUIDs_Save.Append(FormatGUID(_GUIDs_Edit.Item(i), _App.Database.OLEDBConnection, ",", True))
                Else
                    _sGUIDs_Save.Append("," & FormatGUID(_GUIDs_Edit.Item(i), _App.Database.OLEDBConnection, ",", True))
                End If

                If _sGUIDs_Save.Length > _App.Database.MaxQueryLength Or i = _GUIDs_Edit.Count - 1 Then
                    ' A calculation that returns False because it was cancelled stops the batch
                    ' loop; the lock re-enabling, commit and messages after the loop still run.
                    If _EditField = eEditDataFieldOrte.Hoehe And _GUID_Ort_UserChanged = "CALCHOEHE" Then
                        If Not CalcHoehe(_sGUIDs_Save.ToString(), _DateChanged) Then
                            Exit For
                        End If
                    ElseIf _EditField = eEditDataFieldOrte.Toleranz And _GUID_Ort_UserChanged = "CALCTOLERANZ" Then
                        If Not CalcToleranz(_sGUIDs_Save.ToString(), _DateChanged) Then
                            Exit For
                        End If
                    Else
                        ' A typed value goes to SaveDataEx unchanged for the whole batch.
                        SaveDataEx(_EditField, _GUID_Ort_UserChanged, _sGUIDs_Save.ToString(), _DateChanged)
                    End If

                    ' The builder is emptied after each flush so that the next batch starts with
                    ' no leading comma.
                    _sGUIDs_Save.Clear()
                End If

                ' In calculation modes no per-GUID progress step is taken in this loop.
                If _EditField = eEditDataFieldOrte.Hoehe And _GUID_Ort_UserChanged = "CALCHOEHE" Then
                    Continue For
                End If

                If _EditField = eEditDataFieldOrte.Toleranz And _GUID_Ort_UserChanged = "CALCTOLERANZ" Then
                    Continue For
                End If

                If _DirectApply Then
                    If _ProgressTask IsNot Nothing Then
                        _ProgressTask.PerformStep()
                    End If
                Else
                    If FormFooter.ProgressVisible Then FormFooter.ProgressPerformStep()
                End If
            Next

            ' Locks are re-enabled before the commit, and the flag is cleared only afterwards, so
            ' a failing commit still reaches the rollback in the Catch block.
            If CanDisbaleLockStatus(_EditField) Then
                'Locks für Orte aktivieren
                _App.NetObjects.LockItems.Items_Enable_Lock(eLockEntity.GUID_Ort, False)
                _App.Database.CommitTransaction()
                _LocksDisabled = False
                _App.NetObjects.LockItems.Clear_GUID_Items(eLockEntity.GUID_Ort)
                _GUID_Ort_Locked.Clear()
            End If

            ' A progress dialog, if one was started, is finished and released; otherwise the
            ' footer bar is hidden, even when it was never shown.
            If _ProgressTask IsNot Nothing Then
                If _ProgressTask Is Nothing Then
                Else
                    _ProgressTask.Finish()
                End If
                _ProgressTask = Nothing
            Else
                FormFooter.ProgressVisible = False
            End If

            ' In this branch only a generic warning is shown, without the list of reasons, and the
            ' save still counts as done.
            If _HasSaveData Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht vollständig gespeichert", "Die Daten konnten nicht vollständig gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                RaiseEvent DataSaved()
                _HasSaved = True
                Return True
            End If

            'Hat _NoSaveDataCount wert 0, dann wurden alle Feature bearbeitet
            _NoSaveDataCount += Me.GUID_Ort_Locked.Count
            _NoSaveDataCount += Me.GUID_Ort_NoRight.Count
            _NoSaveDataCount += Me.GUID_Ort_Other_Owner.Count

            If Not CanEditDataWithLockedGUIDDaten(_EditField) Then _NoSaveDataCount += Me.GUID_Ort_GUID_Daten_Locked.Count

            If _EditField <> eEditDataFieldOrte.Konzessionszahl Then
            Else
                If _GUID_Ort_UserChanged.Trim().ToLower = "0" Then _NoSaveDataCount += Me.GUID_Ort_In_Service.Count
            End If

            ' Each category adds a singular or plural line, for example 2 locked places give "2
            ' Orte im Änderungsschutz". Categories with a count of 0 add nothing.
            If _NoSaveDataCount > 0 Then
                Select Case Me.GUID_Ort_NoRight.Count
                    Case 0
                    Case 1
                        _NoSaveDataReason += "1 Ort ohne Benutzerberechtigung" & Chr(13) & Chr(10)
                    Case Else
                        _NoSaveDataReason += Me.GUID_Ort_NoRight.Count & " Orte ohne Benutzerberechtigung" & Chr(13) & Chr(10)
                End Select

                Select Case Me.GUID_Ort_Locked.Count
                    Case 0
                    Case 1
                        _NoSaveDataReason += "1 Ort im Änderungsschutz" & Chr(13) & Chr(10)
                    Case Else
                        _NoSaveDataReason += Me.GUID_Ort_Locked.Count & " Orte im Änderungsschutz" & Chr(13) & Chr(10)
                End Select

                Select Case Me.GUID_Ort_Other_Owner.Count
                    Case 0
                    Case 1
                        _NoSaveDataReason += "1 offizieller Ort ohne Änderungsrecht" & Chr(13) & Chr(10)
                    Case Else
                        _NoSaveDataReason += Me.GUID_Ort_Other_Owner.Count & " offizielle Orte ohne Änderungsrechte" & Chr(13) & Chr(10)
                End Select

                If Not CanEditDataWithLockedGUIDDaten(_EditField) Then
                    Select Case Me.GUID_Ort_GUID_Daten_Locked.Count
                        Case 0
                        Case 1
                            _NoSaveDataReason += "1 Ort mit Beobachtungen im Änderungsschutz" & Chr(13) & Chr(10)
                        Case Else
                            _NoSaveDataReason += Me.GUID_Ort_GUID_Daten_Locked.Count & " Orte mit Beobachtungen im Änderungsschutz" & Chr(13) & Chr(10)
                    End Select
                End If

                If _EditField <> eEditDataFieldOrte.Konzessionszahl Then
                Else
                    If _GUID_Ort_UserChanged.Trim().ToLower = "0" Then
                        Select Case Me.GUID_Ort_In_Service.Count
                            Case 0
                            Case 1
                                _NoSaveDataReason += "1 Ort wurde bereits synchronisiert" & Chr(13) & Chr(10)
                            Case Else
                                _NoSaveDataReason += Me.GUID_Ort_In_Service.Count & " Orte wurden bereits synchronisiert" & Chr(13) & Chr(10)
                        End Select
                    End If
                End If

                ' The warning is informational only; the method still raises DataSaved and returns
                ' True afterwards.
                clsTaskDialog.ZeigeMeldung(Nothing, "Daten nicht vollständig gespeichert", "Die Daten konnten nicht vollständig gespeichert werden:" & vbCrLf & vbCrLf & _NoSaveDataReason, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If

            RaiseEvent DataSaved()

            _HasSaved = True

            Return True
        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cErrorSource, cErrorModul, "SaveData", 0, 0, "", False)
            ' Re-enabling the locks sits in a Try, so the rollback and the clearing of lock items
            ' in Finally run even if re-enabling throws.
            If _LocksDisabled Then
                _LocksDisabled = False
                Try
                    _App.NetObjects.LockItems.Items_Enable_Lock(eLockEntity.GUID_Ort, False)
                Finally
                    _App.Database.RollbackTransaction()
                    _App.NetObjects.LockItems.Clear_GUID_Items(eLockEntity.GUID_Ort)
                End Try
            End If
            ' The error is already logged here, but callers still receive it, wrapped with a
            ' user-facing message.
            Throw New Exception("Die Daten konnten nicht erfolgreich gespeichert werden.", ex)
        Finally
            ' BerechnungBeenden runs on every exit, including early returns and errors.
            BerechnungBeenden()

            If Not _DirectApply Then
                FormFooter.ApplyButtonEnabled = True
                FormFooter.OKButtonEnabled = True
                FormFooter.CancelButtonEnabled = True
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the normalized GUIDs among the given ones that already have a height, or a tolerance
    ''' other than 0, in rows not flagged as deleted. Any other field returns an empty
    ''' case-insensitive set.
    ''' </summary>
    Private Function OrteMitWert(nFeld As eEditDataFieldOrte, GUIDs As List(Of String)) As HashSet(Of String)
        OrteMitWert = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim _sSQL As String
        Dim _sList As New Text.StringBuilder
        Dim _i As Integer

        Select Case nFeld
            Case eEditDataFieldOrte.Hoehe
                _sSQL = "Hoehe IS NOT NULL"
            Case eEditDataFieldOrte.Toleranz
                _sSQL = "ID_Toleranz IS NOT NULL AND ID_Toleranz<>0"
            Case Else
                Exit Function
        End Select

        ' The GUIDs are batched by MaxQueryLength in the same way as in SaveData, and each batch
        ' runs one IN query inside the current transaction.
        For _i = 0 To GUIDs.Count - 1
            If _sList.Length > 0 Then _sList.Append(",")
            _sList.Append(FormatGUID(GUIDs(_i), _App.Database.OLEDBConnection, ",", True))

            If _sList.Length > _App.Database.MaxQueryLength OrElse _i = GUIDs.Count - 1 Then
                Dim ds = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort AS GUID_Ort FROM tblGeometrie WHERE Flag_Deleted=0 AND " & _sSQL & " AND GUID_Ort IN (" & _sList.ToString & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                For Each dr As DataRow In ds.Tables(0).Rows
                    ' Results are normalized with FormatGUID_Std so that SaveData can match them
                    ' against its own normalized list entries.
                    OrteMitWert.Add(FormatGUID_Std(NZ(dr("GUID_Ort").ToString(), "")))
                Next

                _sList.Clear()
            End If
        Next
    End Function

    ''' <summary>
    ''' Berechnet die Toleranzklassen 1...9 für alle übergebenen GUIDs
    ''' </summary>
    ''' <param name="GUIDs">Unmodifizierte Auswahl</param>
    Private Function CalcToleranz(GUIDs As String, DateChanged As String) As Boolean
        ' The data is read inside the current transaction, so the calculation sees rows already
        ' written in this save.
        Dim dsGU As DataSet
        Dim geom As NetTopologySuite.Geometries.Geometry
        Dim dEntfernung As Double = 0
        Dim iToleranz As Integer = 0

        '**************************************************
        'Abfrage gegen die Datenbank
        '**************************************************
        dsGU = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort AS GUID_Ort, WKB AS WKB FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & GUIDs & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        For Each drGU As DataRow In dsGU.Tables(0).Rows
            ' A cancel request returns False at once, and SaveData then stops sending further
            ' batches.
            If BerechnungAbgebrochen() Then Return False

            If NZ(drGU("GUID_Ort").ToString(), "") = "" Then Continue For

            geom = Nothing

            ' The WKB column is decoded into a geometry only when it holds data; rows without a
            ' usable geometry are skipped and left unchanged.
            If NZ(drGU("WKB"), "").ToString.Trim <> "" Then
                geom = BinaryToGeometry(CType(drGU("WKB"), Byte()))
            End If

            If geom Is Nothing Then Continue For

            ' The tolerance class is derived from the largest distance between the geometry and
            ' its centre, computed with SRID 4326.
            dEntfernung = _App.NetObjects.GISFunctions.GetMaxDistanceToCenter(geom, 4326)

            ' Example: a distance of 1200 falls between 1000 and 1375 and gives class 4, 8000
            ' gives 8, and 12000 gives 9. Values above 5500 up to 11000 map straight to 8.
            If dEntfernung <= 100 Then
                iToleranz = 1
            ElseIf dEntfernung <= 500 Then
                iToleranz = 2
            ElseIf dEntfernung <= 1000 Then
                iToleranz = 3
            ElseIf dEntfernung <= 1375 Then
                iToleranz = 4
            ElseIf dEntfernung <= 2750 Then
                iToleranz = 5
            ElseIf dEntfernung <= 5500 Then
                iToleranz = 6
            ElseIf dEntfernung <= 11000 Then
                iToleranz = 8
            Else
                iToleranz = 9
            End If

            ' Each place is saved on its own, because every place can get a different class.
            SaveDataEx(eEditDataFieldOrte.Toleranz, iToleranz, FormatGUID(NZ(drGU("GUID_Ort").ToString(), ""), _App.Database.OLEDBConnection, ",", True), DateChanged)
        Next
        Return True
    End Function

    Private Function CalcHoehe(GUIDs As String, DateChanged As String) As Boolean
        Dim dsGU As DataSet
        Dim iHoehe As Integer

        '**************************************************
        'Abfrage
        '**************************************************
        dsGU = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, "SELECT GUID_Ort AS GUID_Ort, xWGS84 AS xWGS84, yWGS84 As yWGS84 FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (" & GUIDs & ")", _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

        For Each drGU As DataRow In dsGU.Tables(0).Rows
            If BerechnungAbgebrochen() Then Return False

            ' Rows with both coordinates at 0 have no usable position and are skipped.
            If CDbl(NZ(drGU("xWGS84"), 0)) = 0 And CDbl(NZ(drGU("yWGS84"), 0)) = 0 Then Continue For

            If NZ(drGU("GUID_Ort").ToString(), "") = "" Then Continue For

            ' The elevation is looked up from the WGS84 coordinates through the API object, and
            ' results of -1000 or less are not written.
            iHoehe = _App.NetObjects.MultiBaseCSAPI.GetElevation(CDbl(NZ(drGU("xWGS84"), 0)), CDbl(NZ(drGU("yWGS84"), 0)))

            If iHoehe > -1000 Then SaveDataEx(eEditDataFieldOrte.Hoehe, iHoehe, FormatGUID(NZ(drGU("GUID_Ort").ToString(), ""), _App.Database.OLEDBConnection, ",", True), DateChanged)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Starts a height or tolerance calculation for the selected field. The help button is hidden
    ''' while the calculation runs, and the input box is cleared afterwards. Other fields do
    ''' nothing.
    ''' </summary>
    Private Sub FormFooter_HelpButtonClick() Handles FormFooter.HelpButtonClick
        FormFooter.HelpButtonVisible = False

        Select Case CType(cboField.Value, eEditDataFieldOrte)
            Case eEditDataFieldOrte.Hoehe
                SaveData(eEditDataFieldOrte.Hoehe, "CALCHOEHE", True)
                txtWertText.Value = ""
            Case eEditDataFieldOrte.Toleranz
                SaveData(eEditDataFieldOrte.Toleranz, "CALCTOLERANZ", True)
                txtWertText.Value = ""
        End Select

        FormFooter.HelpButtonVisible = True
    End Sub

    ''' <summary>
    ''' The dialog closes with OK only when validation passes and SaveData returns True. An
    ''' exception from SaveData leaves this handler uncaught.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        If CheckDataForApply() = True Then
            If SaveData() Then
                DialogResult = DialogResult.OK
                Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Access and SQLCE databases skip the rights check; for any other DBMS, missing EDIT_DATA
    ''' rights close the form with a message before any field is filled.
    ''' </summary>
    Private Sub frmEditData_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim _Message As String = ""

        Select Case _App.Database.DBMS
            Case Standard.BaseClasses.Enums.eDBMS.Access, Standard.BaseClasses.Enums.eDBMS.SQLCE

            Case Else
                If Not _App.User.HasRights(eUserRights.EDIT_DATA, "", _Message, "") Then
                    If _Message.Trim = "" Then _Message = "Sie besitzen keine Berechtigung für diese Aktion."
                    clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", _Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Me.Close()
                    Exit Sub
                End If
        End Select

        ' The start height is reset before measuring, so the resize methods size the form from its
        ' content, and the result is then kept as the reference height.
        _StartHoehe = 0

        RandEinzeiligMessen()
        HoeheAnInhaltAnpassen()

        _StartHoehe = Height

        FillFields()
        cboField.Focus()
    End Sub


    ''' <summary>
    ''' Apply and OK are enabled again when the picker popup closes, because they are disabled while
    ''' it is open.
    ''' </summary>
    Private Sub txtWert_PopupClosed() Handles txtWert.PopupClosed
        FormFooter.ApplyButtonEnabled = True
        FormFooter.OKButtonEnabled = True
    End Sub

    Private Sub txtWert_PopupOpened() Handles txtWert.PopupOpened
        FormFooter.ApplyButtonEnabled = False
        FormFooter.OKButtonEnabled = False
    End Sub

End Class
End Namespace
