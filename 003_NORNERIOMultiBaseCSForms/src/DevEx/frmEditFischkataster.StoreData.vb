' Saves the form's input into two observation records, one for adults and one for juveniles, and
' splits one set of length-class counts between them. StoreData checks that each needed
' observation object exists, that neither is already deleted and that the user may edit. It then
' copies the form input into the objects with WriteDataToBeobachtung, validates with CanStore, and
' stores or deletes each record in turn, adult first. StoreAnzahlen runs last and uses the
' boundary length from txtGrenzlaenge to give each class's count to exactly one of the two
' records. Both methods share the form's observation objects, their GUID fields and the count text
' boxes, and StoreData returns False at the first failing step without undoing the steps already
' done.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.ProjectionBased
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.Standard.PDF
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.Interfaces
Imports DevExpress.XtraBars.Docking2010.Views.Tabbed
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components.clsGlobalFunctions

Namespace DevEx
	Partial Public Class frmEditFischkataster
		Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Methoden zum Speichern"


		''' -------------------------------------------------------------------------------
		''' <summary>
		''' Speichert die Eingabedaten
		''' </summary>
		''' -------------------------------------------------------------------------------
		Private Function StoreData() As Boolean
			' Collects the messages from CanStore; the same list is passed for both the adult and
			' the juvenile record.
			Dim Errors As New List(Of String)
			' Holds the message for the exit being taken, and the permission and transfer dialogs
			' below pass it as their message text.
			Dim err As String

			' Every return after this point switches the wait cursor off first, and a new exit
			' path has to do the same.
			SetWaitCursor(True)

			' CloseCombos runs before any check or early return, so it is called on every save
			' attempt whatever the outcome.
			CloseCombos()

			' The adult observation object is required only when there are adult counts or an
			' adult record already exists (non-empty GUID_Daten). With neither, a missing object
			' is not an error.
			If _Anzahl_Adult > 0 OrElse
				Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
				' A record that has to be handled but has no object ends the save here with False,
				' before the permission check and before anything is written, and no dialog is
				' raised on this path.
				If Beobachtung Is Nothing Then
					SetWaitCursor(False)
					err = "Das Beobachtungsobjekt konnte nicht initialisiert werden."
					Return False
				End If

				' An observation that is already deleted ends the save with True. Nothing is
				' written and the permission check below is never reached.
				If Beobachtung.IsDeleted Then
					' Returning True here also skips the juvenile checks, the input transfer and
					' StoreAnzahlen, so a deleted adult observation makes the whole save a no-op
					' that callers see as success.
					SetWaitCursor(False)
					Return True
				End If
			End If

			' The juvenile record follows the same rules as the adult one above.
			If _Anzahl_Juvenil > 0 OrElse
				Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten_Juvenil) Then
				' This check runs only after the adult block passed, so an adult failure or a
				' deleted adult record hides any problem with the juvenile object.
				If Beobachtung_Juvenil Is Nothing Then
					SetWaitCursor(False)
					err = "Das Beobachtungsobjekt (Jungtiere) konnte nicht initialisiert werden."
					Return False
				End If

				' A deleted juvenile observation also ends with True, even when the adult record
				' has counts waiting, because storing only happens further down.
				If Beobachtung_Juvenil.IsDeleted Then
					SetWaitCursor(False)
					Return True
				End If
			End If

			' This check runs only after the existence checks, so the early True for a deleted
			' observation does not require edit permission.
			If Not CanEditBeobachtung Then
				' Reached only when each needed object exists and neither is deleted. The dialog
				' has no owner window (Nothing) and uses the application title as its caption.
				SetWaitCursor(False)
				err = "Sie besitzen keine Berechtigung für diese Aktion."
				clsTaskDialog.ZeigeMeldung(Nothing,
																		"Beobachtung kann nicht gespeichert werden",
																		err,
																	_App.Version.AppTitle,
																	MessageBoxButtons.OK,
																	MessageBoxIcon.Exclamation,
																	MessageBoxDefaultButton.Button1)
				' Nothing has been written by this method when it returns here, so a missing
				' permission leaves both records as they were.
				Return False
			End If

			' Form values are copied into the observation objects before CanStore validates them,
			' so validation sees the current input.
			If Not WriteDataToBeobachtung() Then
				' When the transfer fails, neither record has been stored or deleted by this call
				' yet.
				SetWaitCursor(False)
				err = "Die eingegebenen Daten konnten nicht übernommen werden."
				clsTaskDialog.ZeigeMeldung(Nothing,
																		"Beobachtung kann nicht gespeichert werden",
																		err,
																	_App.Version.AppTitle,
																	MessageBoxButtons.OK,
																	MessageBoxIcon.Exclamation,
																	MessageBoxDefaultButton.Button1)
				Return False
			End If

			' A record with adult counts is stored. One without counts but with an existing key is
			' deleted. With neither, nothing happens.
			If _Anzahl_Adult > 0 Then
				' CanStore fills Errors. On failure the adult record is left unstored and the
				' juvenile branch and StoreAnzahlen are not reached.
				If Not CanStore(Beobachtung, Errors) Then
					SetWaitCursor(False)
					' StringListToString builds the single string shown in the dialog below from
					' the collected messages, with vbCrLf passed as its last argument.
					err = NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(Errors, "", "", True, "", vbCrLf)

					' Every message gathered by CanStore goes into this one dialog, not only the
					' first.
					clsTaskDialog.ZeigeMeldung(Nothing,
																		"Beobachtung kann nicht gespeichert werden",
																		err,
																	_App.Version.AppTitle,
																	MessageBoxButtons.OK,
																	MessageBoxIcon.Exclamation,
																	MessageBoxDefaultButton.Button1)
					Return False
				End If

				' Store runs only after CanStore returned True. If Store fails, this dialog
				' appears with its own message instead of the validation list.
				If Not Beobachtung.Store(True) Then
					SetWaitCursor(False)
					clsTaskDialog.ZeigeMeldung(Nothing,
																		"Beobachtung nicht gespeichert",
																		"Die Beobachtung konnte nicht gespeichert werden.",
																	_App.Version.AppTitle,
																	MessageBoxButtons.OK,
																	MessageBoxIcon.Exclamation,
																	MessageBoxDefaultButton.Button1)
					' A failed adult store ends the save before the juvenile record or the counts
					' are touched.
					Return False
				Else
					' Keeps the key of the record just stored in the form.
					_GUID_Daten = _Beobachtung.GUID_Daten

					' The boundary length is written only when it is numeric. Otherwise this
					' method does not touch that detail value.
					If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtGrenzlaenge.Value.Trim()) Then Beobachtung.Details.SetValue("", 129, Me.txtGrenzlaenge.Value.Trim())
				End If
			ElseIf Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
				' There are no adult counts left but a record exists, so the record is removed and
				' its key cleared in the form.
				Beobachtung.Delete(True)
				' This branch is reached only with a non-empty GUID_Daten, which made the Nothing
				' and IsDeleted checks above run, so Delete is called on an existing object that
				' is not yet deleted.
				_GUID_Daten = ""
			End If

			' This part runs after the adult record has been stored or deleted. A failure here
			' returns False without undoing that change.
			If _Anzahl_Juvenil > 0 Then
				' This uses the same Errors list as the adult validation. By the time it runs, the
				' adult CanStore has already passed and the adult record has been stored or
				' deleted.
				If Not CanStore(Beobachtung_Juvenil, Errors) Then
					SetWaitCursor(False)
					err = NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(Errors, "", "", True, "", vbCrLf)

					clsTaskDialog.ZeigeMeldung(Nothing,
																		"Beobachtung kann nicht gespeichert werden",
																		err,
																	_App.Version.AppTitle,
																	MessageBoxButtons.OK,
																	MessageBoxIcon.Exclamation,
																	MessageBoxDefaultButton.Button1)
					' Returning here skips StoreAnzahlen, so the counts in the objects are not
					' split for this attempt.
					Return False
				End If

				' The juvenile record is stored only after its own validation passed. A failure is
				' reported with a message that names the juveniles, so the user can tell which of
				' the two records failed.
				If Not Beobachtung_Juvenil.Store(True) Then
					SetWaitCursor(False)
					clsTaskDialog.ZeigeMeldung(Nothing,
																		"Beobachtung nicht gespeichert",
																		"Die Beobachtung (Jungtiere) konnte nicht gespeichert werden.",
																	_App.Version.AppTitle,
																	MessageBoxButtons.OK,
																	MessageBoxIcon.Exclamation,
																	MessageBoxDefaultButton.Button1)
					Return False
				Else
					' Keeps the juvenile key in the form, mirroring _GUID_Daten for the adult
					' record.
					_GUID_Daten_Juvenil = _Beobachtung_Juvenil.GUID_Daten

					' The juvenile record gets the same boundary length, under the same detail
					' key, as the adult record, and only when the trimmed entry is numeric.
					If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtGrenzlaenge.Value.Trim()) Then Beobachtung_Juvenil.Details.SetValue("", 129, Me.txtGrenzlaenge.Value.Trim())
				End If
			ElseIf Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten_Juvenil) Then
				' Like the adult delete, this is reached only with a non-empty GUID_Daten_Juvenil,
				' so the juvenile object has already passed the Nothing and IsDeleted checks
				' above.
				Beobachtung_Juvenil.Delete(True)
				_GUID_Daten_Juvenil = ""
			End If

			' Counts are assigned only after both records have passed validation and been stored
			' or deleted. A False here means at least one class was not set, and the records
			' stored above remain stored.
			If Not StoreAnzahlen() Then
				' StoreAnzahlen stops at its first failing SetValue, so this dialog reports counts
				' that are incomplete rather than a failed save of the records themselves.
				SetWaitCursor(False)
				clsTaskDialog.ZeigeMeldung(Nothing,
																"Anzahlwerte nicht vollständig gespeichert",
																"Die Anzahlwerte für die Beobachtung konnten nicht vollständig gespeichert werden.",
															_App.Version.AppTitle,
															MessageBoxButtons.OK,
															MessageBoxIcon.Exclamation,
															MessageBoxDefaultButton.Button1)
				Return False
			End If

			' This is the only exit that returns True after work was done: every check, both
			' store-or-delete steps and the count split succeeded.
			SetWaitCursor(False)
			Return True

		End Function

		''' <summary>
		''' Splits each length class's count from the form between the adult record (Beobachtung)
		''' and the juvenile record (Beobachtung_Juvenil). Each class goes in full to one side, and
		''' the other side gets 0 for the same key. Moving the boundary therefore clears counts left
		''' over from an earlier split. The keys fall by one per class, from 1497 for the first
		''' class down to 1449 for the last.
		''' </summary>
		Private Function StoreAnzahlen() As Boolean
			' Every step is chained with AndAlso. After the first failing SetValue no further
			' calls run, the remaining classes keep their previous values, and the method returns
			' False.
			Dim rc As Boolean = True

			' Stays 0 when the boundary field is not numeric, which sends every class to the adult
			' record. A negative entry does the same.
			Dim GrenzLaenge As Integer = 0

			' CInt rounds a fractional entry to the nearest whole number, with ties going to even,
			' so 6.5 becomes 6 and 7.5 becomes 8.
			If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Me.txtGrenzlaenge.Value) Then GrenzLaenge = CInt(Me.txtGrenzlaenge.Value)

			' A class is juvenile only when the boundary is strictly greater than its number. With
			' a boundary of 5, classes 1 to 4 go to the juvenile record and class 5 and above to
			' the adult record. With 0 or 1, all classes are adult.
			If Not GrenzLaenge > 1 Then
				' Class 1 uses key 1497. With GrenzLaenge 0 (an empty or non-numeric field) or 1,
				' the test is true and the class-1 text box value, passed through GetValueAnzahl,
				' goes to the adult record.
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1497, GetValueAnzahl(Me.txtAnzahl_01.Value))
				' Writing 0 to the other record for the same key is what clears a count left there
				' by an earlier save with a different boundary.
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1497, 0)
			Else
				' For a boundary of 2 or more, class 1 goes to the juvenile record instead.
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1497, GetValueAnzahl(Me.txtAnzahl_01.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1497, 0)
			End If

			' Class 2 uses key 1496. For each single class n from 1 to 40, the key is 1498 minus
			' n.
			If Not GrenzLaenge > 2 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1496, GetValueAnzahl(Me.txtAnzahl_02.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1496, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1496, GetValueAnzahl(Me.txtAnzahl_02.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1496, 0)
			End If

			If Not GrenzLaenge > 3 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1495, GetValueAnzahl(Me.txtAnzahl_03.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1495, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1495, GetValueAnzahl(Me.txtAnzahl_03.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1495, 0)
			End If

			' Class 4 uses key 1494. With a boundary of 5, this is the last class sent to the
			' juvenile record, since 5 > 4.
			If Not GrenzLaenge > 4 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1494, GetValueAnzahl(Me.txtAnzahl_04.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1494, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1494, GetValueAnzahl(Me.txtAnzahl_04.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1494, 0)
			End If

			' Class 5 uses key 1493. With a boundary of 5, the test 5 > 5 is false, so this class
			' and every later one go to the adult record.
			If Not GrenzLaenge > 5 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1493, GetValueAnzahl(Me.txtAnzahl_05.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1493, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1493, GetValueAnzahl(Me.txtAnzahl_05.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1493, 0)
			End If

			If Not GrenzLaenge > 6 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1492, GetValueAnzahl(Me.txtAnzahl_06.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1492, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1492, GetValueAnzahl(Me.txtAnzahl_06.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1492, 0)
			End If

			If Not GrenzLaenge > 7 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1491, GetValueAnzahl(Me.txtAnzahl_07.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1491, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1491, GetValueAnzahl(Me.txtAnzahl_07.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1491, 0)
			End If

			If Not GrenzLaenge > 8 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1490, GetValueAnzahl(Me.txtAnzahl_08.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1490, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1490, GetValueAnzahl(Me.txtAnzahl_08.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1490, 0)
			End If

			If Not GrenzLaenge > 9 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1489, GetValueAnzahl(Me.txtAnzahl_09.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1489, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1489, GetValueAnzahl(Me.txtAnzahl_09.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1489, 0)
			End If

			' Class 10 uses key 1488 (1498 − 10). A boundary of 11 or more makes it juvenile.
			If Not GrenzLaenge > 10 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1488, GetValueAnzahl(Me.txtAnzahl_10.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1488, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1488, GetValueAnzahl(Me.txtAnzahl_10.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1488, 0)
			End If

			If Not GrenzLaenge > 11 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1487, GetValueAnzahl(Me.txtAnzahl_11.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1487, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1487, GetValueAnzahl(Me.txtAnzahl_11.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1487, 0)
			End If

			' Class 12 uses key 1486. With a boundary of 12, classes 1 to 11 (keys 1497 to 1487)
			' went to the juvenile record, and this is the first adult class.
			If Not GrenzLaenge > 12 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1486, GetValueAnzahl(Me.txtAnzahl_12.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1486, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1486, GetValueAnzahl(Me.txtAnzahl_12.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1486, 0)
			End If

			If Not GrenzLaenge > 13 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1485, GetValueAnzahl(Me.txtAnzahl_13.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1485, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1485, GetValueAnzahl(Me.txtAnzahl_13.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1485, 0)
			End If

			If Not GrenzLaenge > 14 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1484, GetValueAnzahl(Me.txtAnzahl_14.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1484, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1484, GetValueAnzahl(Me.txtAnzahl_14.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1484, 0)
			End If

			If Not GrenzLaenge > 15 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1483, GetValueAnzahl(Me.txtAnzahl_15.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1483, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1483, GetValueAnzahl(Me.txtAnzahl_15.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1483, 0)
			End If

			If Not GrenzLaenge > 16 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1482, GetValueAnzahl(Me.txtAnzahl_16.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1482, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1482, GetValueAnzahl(Me.txtAnzahl_16.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1482, 0)
			End If

			If Not GrenzLaenge > 17 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1481, GetValueAnzahl(Me.txtAnzahl_17.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1481, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1481, GetValueAnzahl(Me.txtAnzahl_17.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1481, 0)
			End If

			If Not GrenzLaenge > 18 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1480, GetValueAnzahl(Me.txtAnzahl_18.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1480, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1480, GetValueAnzahl(Me.txtAnzahl_18.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1480, 0)
			End If

			If Not GrenzLaenge > 19 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1479, GetValueAnzahl(Me.txtAnzahl_19.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1479, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1479, GetValueAnzahl(Me.txtAnzahl_19.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1479, 0)
			End If

			' Class 20 uses key 1478. Only a boundary of 21 or more moves this count to the
			' juvenile record.
			If Not GrenzLaenge > 20 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1478, GetValueAnzahl(Me.txtAnzahl_20.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1478, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1478, GetValueAnzahl(Me.txtAnzahl_20.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1478, 0)
			End If

			If Not GrenzLaenge > 21 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1477, GetValueAnzahl(Me.txtAnzahl_21.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1477, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1477, GetValueAnzahl(Me.txtAnzahl_21.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1477, 0)
			End If

			If Not GrenzLaenge > 22 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1476, GetValueAnzahl(Me.txtAnzahl_22.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1476, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1476, GetValueAnzahl(Me.txtAnzahl_22.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1476, 0)
			End If

			If Not GrenzLaenge > 23 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1475, GetValueAnzahl(Me.txtAnzahl_23.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1475, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1475, GetValueAnzahl(Me.txtAnzahl_23.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1475, 0)
			End If

			If Not GrenzLaenge > 24 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1474, GetValueAnzahl(Me.txtAnzahl_24.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1474, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1474, GetValueAnzahl(Me.txtAnzahl_24.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1474, 0)
			End If

			If Not GrenzLaenge > 25 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1473, GetValueAnzahl(Me.txtAnzahl_25.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1473, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1473, GetValueAnzahl(Me.txtAnzahl_25.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1473, 0)
			End If

			If Not GrenzLaenge > 26 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1472, GetValueAnzahl(Me.txtAnzahl_26.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1472, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1472, GetValueAnzahl(Me.txtAnzahl_26.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1472, 0)
			End If

			If Not GrenzLaenge > 27 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1471, GetValueAnzahl(Me.txtAnzahl_27.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1471, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1471, GetValueAnzahl(Me.txtAnzahl_27.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1471, 0)
			End If

			If Not GrenzLaenge > 28 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1470, GetValueAnzahl(Me.txtAnzahl_28.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1470, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1470, GetValueAnzahl(Me.txtAnzahl_28.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1470, 0)
			End If

			If Not GrenzLaenge > 29 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1469, GetValueAnzahl(Me.txtAnzahl_29.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1469, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1469, GetValueAnzahl(Me.txtAnzahl_29.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1469, 0)
			End If

			' Class 30 uses key 1468 (1498 − 30).
			If Not GrenzLaenge > 30 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1468, GetValueAnzahl(Me.txtAnzahl_30.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1468, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1468, GetValueAnzahl(Me.txtAnzahl_30.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1468, 0)
			End If

			If Not GrenzLaenge > 31 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1467, GetValueAnzahl(Me.txtAnzahl_31.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1467, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1467, GetValueAnzahl(Me.txtAnzahl_31.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1467, 0)
			End If

			If Not GrenzLaenge > 32 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1466, GetValueAnzahl(Me.txtAnzahl_32.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1466, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1466, GetValueAnzahl(Me.txtAnzahl_32.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1466, 0)
			End If

			If Not GrenzLaenge > 33 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1465, GetValueAnzahl(Me.txtAnzahl_33.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1465, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1465, GetValueAnzahl(Me.txtAnzahl_33.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1465, 0)
			End If

			If Not GrenzLaenge > 34 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1464, GetValueAnzahl(Me.txtAnzahl_34.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1464, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1464, GetValueAnzahl(Me.txtAnzahl_34.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1464, 0)
			End If

			' Class 35 uses key 1463. A boundary of 36 makes this the last juvenile class.
			If Not GrenzLaenge > 35 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1463, GetValueAnzahl(Me.txtAnzahl_35.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1463, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1463, GetValueAnzahl(Me.txtAnzahl_35.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1463, 0)
			End If

			If Not GrenzLaenge > 36 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1462, GetValueAnzahl(Me.txtAnzahl_36.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1462, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1462, GetValueAnzahl(Me.txtAnzahl_36.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1462, 0)
			End If

			If Not GrenzLaenge > 37 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1461, GetValueAnzahl(Me.txtAnzahl_37.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1461, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1461, GetValueAnzahl(Me.txtAnzahl_37.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1461, 0)
			End If

			If Not GrenzLaenge > 38 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1460, GetValueAnzahl(Me.txtAnzahl_38.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1460, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1460, GetValueAnzahl(Me.txtAnzahl_38.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1460, 0)
			End If

			If Not GrenzLaenge > 39 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1459, GetValueAnzahl(Me.txtAnzahl_39.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1459, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1459, GetValueAnzahl(Me.txtAnzahl_39.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1459, 0)
			End If

			' Class 40 uses key 1458 and is the last single class. The range fields that follow
			' carry on the key sequence, one lower per field, starting at 1457.
			If Not GrenzLaenge > 40 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1458, GetValueAnzahl(Me.txtAnzahl_40.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1458, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1458, GetValueAnzahl(Me.txtAnzahl_40.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1458, 0)
			End If

			' From here on the fields cover ranges, and each threshold is the range's lower bound
			' plus one: 41, 46, 51, 56, 61, 71, 81, 91, 101. With a boundary of 46, the 40–45
			' field is juvenile (46 > 41) while the 45–50 field stays adult (46 is not > 46). A
			' boundary of 42 already moves the whole 40–45 field to juvenile.
			If Not GrenzLaenge > 41 Then
				' A boundary from 42 to 46 puts this field's count in the juvenile record and
				' writes 0 to key 1457 in the adult record.
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1457, GetValueAnzahl(Me.txtAnzahl_40_45.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1457, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1457, GetValueAnzahl(Me.txtAnzahl_40_45.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1457, 0)
			End If

			If Not GrenzLaenge > 46 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1456, GetValueAnzahl(Me.txtAnzahl_45_50.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1456, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1456, GetValueAnzahl(Me.txtAnzahl_45_50.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1456, 0)
			End If

			If Not GrenzLaenge > 51 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1455, GetValueAnzahl(Me.txtAnzahl_50_55.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1455, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1455, GetValueAnzahl(Me.txtAnzahl_50_55.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1455, 0)
			End If

			If Not GrenzLaenge > 56 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1454, GetValueAnzahl(Me.txtAnzahl_55_60.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1454, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1454, GetValueAnzahl(Me.txtAnzahl_55_60.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1454, 0)
			End If

			' From the 60_70 field on, the thresholds step by 10 instead of 5. With a boundary of
			' 65, this field goes to juvenile, since 65 > 61, while 70_80 stays adult.
			If Not GrenzLaenge > 61 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1453, GetValueAnzahl(Me.txtAnzahl_60_70.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1453, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1453, GetValueAnzahl(Me.txtAnzahl_60_70.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1453, 0)
			End If

			If Not GrenzLaenge > 71 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1452, GetValueAnzahl(Me.txtAnzahl_70_80.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1452, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1452, GetValueAnzahl(Me.txtAnzahl_70_80.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1452, 0)
			End If

			If Not GrenzLaenge > 81 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1451, GetValueAnzahl(Me.txtAnzahl_80_90.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1451, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1451, GetValueAnzahl(Me.txtAnzahl_80_90.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1451, 0)
			End If

			' With a boundary of 95, this field (key 1450) is juvenile, since 95 > 91, and only
			' the last field stays adult.
			If Not GrenzLaenge > 91 Then
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1450, GetValueAnzahl(Me.txtAnzahl_90_100.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1450, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1450, GetValueAnzahl(Me.txtAnzahl_90_100.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1450, 0)
			End If

			' The last field becomes juvenile only for a boundary of 102 or more.
			If Not GrenzLaenge > 101 Then
				' Key 1449 is the lowest key written. With any boundary of 101 or less, this count
				' always lands in the adult record.
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1449, GetValueAnzahl(Me.txtAnzahl_100.Value))
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1449, 0)
			Else
				rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1449, GetValueAnzahl(Me.txtAnzahl_100.Value))
				rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1449, 0)
			End If

			' rc is True only if all 98 SetValue calls ran and succeeded (49 fields times two
			' records). In that case, for every key exactly one record holds the form's count and
			' the other holds 0. Both objects are used for every field, so both must be set before
			' this method runs.
			Return rc

		End Function

#End Region

	End Class

End Namespace
