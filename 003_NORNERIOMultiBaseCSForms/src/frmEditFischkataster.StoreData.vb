' Saves the fish observation being edited in this form as two separate records, one for adults and
' one for juveniles, which share the count boxes and the boundary length in txtGrenzlaenge.
' StoreData first confirms that each needed record object exists and is not already deleted. It
' then checks the edit permission and copies the controls into the objects through
' WriteDataToBeobachtung. Next it handles the adult record and then the juvenile record: a record
' with a count above zero is validated with CanStore and stored, while one with a zero count is
' deleted if it had been stored before. Last, StoreAnzahlen spreads the per-length counts over
' both records, giving each length class to the juvenile side when it lies below the boundary and
' to the adult side otherwise, while _GUID_Daten and _GUID_Daten_Juvenil carry the keys of the
' stored records between saves.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Partial Public Class frmEditFischkataster
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Save"

    ''' <summary>
    ''' Returns True when both records are handled, or at once when a needed record is already
    ''' marked deleted, and returns False on the first failed step. Only the CanStore, Store and
    ''' StoreAnzahlen failures show a message box; the earlier checks just return False. Finished
    ''' steps are not undone: if the juvenile store or StoreAnzahlen fails, the adult record that
    ''' was stored or deleted before stays that way.
    ''' </summary>
    Private Function StoreData() As Boolean

        ' Collects the validation messages from CanStore; the same list is handed to the adult
        ' check and then to the juvenile check and is not cleared in between.
        Dim Error_List As New List(Of String)

        ' Switched on for the whole save; each Return below is preceded by SetWaitCursor(False),
        ' so the cursor is reset on every exit path.
        SetWaitCursor(True)

        ' Update Combos
        CloseCombos()

        Dim Message As String

        ' The adult object is required only when there is an adult count or an adult record was
        ' stored before (non-empty GUID_Daten); with neither, Beobachtung is not checked here and
        ' may be Nothing.
        If _Anzahl_Adult > 0 OrElse Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
            If (Beobachtung Is Nothing) Then
                SetWaitCursor(False)
                Message = "Das Beobachtungsobjekt konnte nicht initialisiert werden."
                Return False
            End If
            ' An object already marked deleted ends the whole save with True, before the juvenile,
            ' permission and write steps, so nothing else is stored.
            If Beobachtung.IsDeleted Then
                ' Datensatz bereits komplett entfernt -> nicht speichern -> als true melden
                SetWaitCursor(False)
                Return True
            End If
        End If

        ' Same rule for the juvenile object, based on _Anzahl_Juvenil and GUID_Daten_Juvenil.
        If _Anzahl_Juvenil > 0 OrElse Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten_Juvenil) Then
            If (Beobachtung_Juvenil Is Nothing) Then
                SetWaitCursor(False)
                Message = "Das Beobachtungsobjekt (Jungtiere) konnte nicht initialisiert werden."
                Return False
            End If
            ' As with the adult record, this returns True and skips every remaining step,
            ' including the adult store.
            If Beobachtung_Juvenil.IsDeleted Then
                ' Datensatz bereits komplett entfernt -> nicht speichern -> als true melden
                SetWaitCursor(False)
                Return True
            End If
        End If

        ' The permission check comes after the existence checks, so a save on an already deleted
        ' record reports success even when CanEditBeobachtung is False.
        If Not CanEditBeobachtung Then
            SetWaitCursor(False)
            Message = "Sie besitzen keine Berechtigung für diese Aktion."
            Return False
        End If

        ' Must run before CanStore and Store, which work on the values held by the objects rather
        ' than on the controls.
        If Not WriteDataToBeobachtung() Then
            SetWaitCursor(False)
            Message = "Die eingegebenen Daten konnten nicht übernommen werden."
            Return False
        End If

        ' The adult record is kept only while _Anzahl_Adult is positive; with a zero count the
        ' Else branch removes a previously stored record instead.
        If _Anzahl_Adult > 0 Then
            ' Nur wenn Werte in den Controls stehen, auch speichern
            If CanStore(Beobachtung, Error_List) = False Then
                SetWaitCursor(False)
                ' Joins all collected messages into one text, one message per line, so a single
                ' message box shows them.
                Message = NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(Error_List, "", "", True, "", vbCrLf)
                MessageBox.Show(Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' When Store(True) returns False, the juvenile record and the counts are not written
            ' at all.
            If Not Beobachtung.Store(True) Then
                SetWaitCursor(False)
                MessageBox.Show("Die Beobachtung konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            Else
                ' Copying the key back lets the next save see that an adult record exists, which
                ' drives the checks at the top and the delete branch below.
                _GUID_Daten = _Beobachtung.GUID_Daten
                ' The boundary length goes into detail 129 only when it is numeric; an empty or
                ' non-numeric entry leaves the detail as it was. It is written after Store, on the
                ' object that was just stored.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtGrenzlaenge.Value.Trim) Then
                    Beobachtung.Details.SetValue("", 129, txtGrenzlaenge.Value.Trim)
                End If
            End If
        Else
            ' With no adult count, an adult record stored earlier is deleted and its key cleared,
            ' so the next save treats the adult side as absent; if none was stored, nothing
            ' happens.
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten) Then
                Beobachtung.Delete(True)
                _GUID_Daten = ""
            End If
        End If

        ' The juvenile record follows the same store-or-delete rule. By now the adult record has
        ' already been stored or deleted and stays so if this part fails.
        If _Anzahl_Juvenil > 0 Then
            ' Nur wenn Werte in den Controls stehen, auch speichern
            If CanStore(Beobachtung_Juvenil, Error_List) = False Then
                SetWaitCursor(False)
                Message = NORNERIO.Standard.Components.clsGlobalFunctions.StringListToString(Error_List, "", "", True, "", vbCrLf)
                MessageBox.Show(Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' When this store fails, the counts are not written, but the adult changes made above
            ' remain.
            If Not Beobachtung_Juvenil.Store(True) Then
                SetWaitCursor(False)
                MessageBox.Show("Die Beobachtung (Jungtiere) konnte nicht gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            Else
                ' The key is copied back as for the adult record, so later saves find the stored
                ' juvenile record.
                _GUID_Daten_Juvenil = _Beobachtung_Juvenil.GUID_Daten
                ' The same boundary value is written to detail 129 of the juvenile record, so both
                ' stored records carry it.
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtGrenzlaenge.Value.Trim) Then
                    Beobachtung_Juvenil.Details.SetValue("", 129, txtGrenzlaenge.Value.Trim)
                End If
            End If
        Else
            ' Mirrors the adult branch: an earlier juvenile record is deleted and its key cleared
            ' when the juvenile count is zero.
            If Not NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(GUID_Daten_Juvenil) Then
                Beobachtung_Juvenil.Delete(True)
                _GUID_Daten_Juvenil = ""
            End If
        End If

        ' Counts are written last, after both records are stored or deleted, because StoreAnzahlen
        ' writes into both objects whichever side was kept.
        If Not StoreAnzahlen() Then
            SetWaitCursor(False)
            MessageBox.Show("Die Anzahlwerte für die Beobachtung konnten nicht vollständig gespeichert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        SetWaitCursor(False)
        Return True

    End Function

    ''' <summary>
    ''' Writes each length-class count box into a fixed count key on one of the two records and
    ''' writes 0 for that key on the other record. Because of this, moving the boundary moves counts
    ''' between the records without leaving old values on the other side. A class goes to the adult
    ''' record when the boundary from txtGrenzlaenge is at most the class threshold, and to the
    ''' juvenile record otherwise. Example: boundary 10 sends classes 1 to 9 to juveniles and class
    ''' 10 and above to adults.
    ''' </summary>
    Private Function StoreAnzahlen() As Boolean

        ' rc is chained with AndAlso, which short-circuits: after the first SetValue that returns
        ' False, every later SetValue is skipped, so the remaining keys keep their previous values
        ' and the method returns False.
        Dim rc As Boolean = True
        ' Stays 0 when the boundary text is not a number. Since 0 is at most every threshold, all
        ' counts then go to the adult record and the juvenile record gets zeros.
        Dim Anzahl As Integer = 0

        ' A negative boundary behaves like 0 and also sends every class to the adult record.
        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtGrenzlaenge.Value) Then Anzahl = CInt(txtGrenzlaenge.Value)

        ' Class 1, key 1497: a boundary of 0 or 1 keeps it on the adult record, while a boundary
        ' of 2 moves it to the juvenile record.
        If Anzahl <= 1 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1497, GetValueAnzahl(txtAnzahl_01.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1497, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1497, GetValueAnzahl(txtAnzahl_01.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1497, 0)
        End If

        ' From here each block repeats the rule with the next class number and a key one lower, so
        ' for classes 1 to 40 the key is 1498 minus the class number; for example, class 2 gives
        ' 1496.
        If Anzahl <= 2 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1496, GetValueAnzahl(txtAnzahl_02.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1496, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1496, GetValueAnzahl(txtAnzahl_02.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1496, 0)
        End If

        If Anzahl <= 3 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1495, GetValueAnzahl(txtAnzahl_03.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1495, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1495, GetValueAnzahl(txtAnzahl_03.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1495, 0)
        End If

        If Anzahl <= 4 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1494, GetValueAnzahl(txtAnzahl_04.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1494, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1494, GetValueAnzahl(txtAnzahl_04.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1494, 0)
        End If

        If Anzahl <= 5 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1493, GetValueAnzahl(txtAnzahl_05.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1493, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1493, GetValueAnzahl(txtAnzahl_05.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1493, 0)
        End If

        If Anzahl <= 6 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1492, GetValueAnzahl(txtAnzahl_06.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1492, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1492, GetValueAnzahl(txtAnzahl_06.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1492, 0)
        End If

        If Anzahl <= 7 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1491, GetValueAnzahl(txtAnzahl_07.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1491, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1491, GetValueAnzahl(txtAnzahl_07.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1491, 0)
        End If

        If Anzahl <= 8 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1490, GetValueAnzahl(txtAnzahl_08.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1490, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1490, GetValueAnzahl(txtAnzahl_08.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1490, 0)
        End If

        If Anzahl <= 9 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1489, GetValueAnzahl(txtAnzahl_09.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1489, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1489, GetValueAnzahl(txtAnzahl_09.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1489, 0)
        End If

        ' Class 10, key 1488: a boundary of 10 keeps this class adult, while a boundary of 11
        ' moves it to the juvenile record.
        If Anzahl <= 10 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1488, GetValueAnzahl(txtAnzahl_10.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1488, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1488, GetValueAnzahl(txtAnzahl_10.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1488, 0)
        End If

        If Anzahl <= 11 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1487, GetValueAnzahl(txtAnzahl_11.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1487, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1487, GetValueAnzahl(txtAnzahl_11.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1487, 0)
        End If

        If Anzahl <= 12 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1486, GetValueAnzahl(txtAnzahl_12.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1486, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1486, GetValueAnzahl(txtAnzahl_12.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1486, 0)
        End If

        If Anzahl <= 13 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1485, GetValueAnzahl(txtAnzahl_13.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1485, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1485, GetValueAnzahl(txtAnzahl_13.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1485, 0)
        End If

        If Anzahl <= 14 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1484, GetValueAnzahl(txtAnzahl_14.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1484, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1484, GetValueAnzahl(txtAnzahl_14.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1484, 0)
        End If

        If Anzahl <= 15 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1483, GetValueAnzahl(txtAnzahl_15.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1483, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1483, GetValueAnzahl(txtAnzahl_15.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1483, 0)
        End If

        If Anzahl <= 16 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1482, GetValueAnzahl(txtAnzahl_16.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1482, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1482, GetValueAnzahl(txtAnzahl_16.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1482, 0)
        End If

        If Anzahl <= 17 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1481, GetValueAnzahl(txtAnzahl_17.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1481, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1481, GetValueAnzahl(txtAnzahl_17.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1481, 0)
        End If

        If Anzahl <= 18 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1480, GetValueAnzahl(txtAnzahl_18.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1480, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1480, GetValueAnzahl(txtAnzahl_18.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1480, 0)
        End If

        If Anzahl <= 19 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1479, GetValueAnzahl(txtAnzahl_19.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1479, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1479, GetValueAnzahl(txtAnzahl_19.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1479, 0)
        End If

        ' Class 20 uses key 1478, which is 1498 minus 20, and goes to the juvenile record only for
        ' a boundary of 21 or more.
        If Anzahl <= 20 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1478, GetValueAnzahl(txtAnzahl_20.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1478, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1478, GetValueAnzahl(txtAnzahl_20.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1478, 0)
        End If

        If Anzahl <= 21 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1477, GetValueAnzahl(txtAnzahl_21.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1477, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1477, GetValueAnzahl(txtAnzahl_21.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1477, 0)
        End If

        If Anzahl <= 22 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1476, GetValueAnzahl(txtAnzahl_22.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1476, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1476, GetValueAnzahl(txtAnzahl_22.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1476, 0)
        End If

        If Anzahl <= 23 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1475, GetValueAnzahl(txtAnzahl_23.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1475, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1475, GetValueAnzahl(txtAnzahl_23.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1475, 0)
        End If

        If Anzahl <= 24 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1474, GetValueAnzahl(txtAnzahl_24.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1474, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1474, GetValueAnzahl(txtAnzahl_24.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1474, 0)
        End If

        If Anzahl <= 25 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1473, GetValueAnzahl(txtAnzahl_25.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1473, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1473, GetValueAnzahl(txtAnzahl_25.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1473, 0)
        End If

        If Anzahl <= 26 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1472, GetValueAnzahl(txtAnzahl_26.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1472, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1472, GetValueAnzahl(txtAnzahl_26.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1472, 0)
        End If

        If Anzahl <= 27 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1471, GetValueAnzahl(txtAnzahl_27.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1471, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1471, GetValueAnzahl(txtAnzahl_27.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1471, 0)
        End If

        If Anzahl <= 28 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1470, GetValueAnzahl(txtAnzahl_28.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1470, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1470, GetValueAnzahl(txtAnzahl_28.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1470, 0)
        End If

        If Anzahl <= 29 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1469, GetValueAnzahl(txtAnzahl_29.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1469, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1469, GetValueAnzahl(txtAnzahl_29.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1469, 0)
        End If

        ' Class 30 uses key 1468 and goes to the juvenile record only for a boundary of 31 or
        ' more.
        If Anzahl <= 30 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1468, GetValueAnzahl(txtAnzahl_30.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1468, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1468, GetValueAnzahl(txtAnzahl_30.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1468, 0)
        End If

        If Anzahl <= 31 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1467, GetValueAnzahl(txtAnzahl_31.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1467, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1467, GetValueAnzahl(txtAnzahl_31.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1467, 0)
        End If

        If Anzahl <= 32 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1466, GetValueAnzahl(txtAnzahl_32.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1466, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1466, GetValueAnzahl(txtAnzahl_32.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1466, 0)
        End If

        If Anzahl <= 33 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1465, GetValueAnzahl(txtAnzahl_33.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1465, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1465, GetValueAnzahl(txtAnzahl_33.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1465, 0)
        End If

        If Anzahl <= 34 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1464, GetValueAnzahl(txtAnzahl_34.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1464, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1464, GetValueAnzahl(txtAnzahl_34.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1464, 0)
        End If

        If Anzahl <= 35 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1463, GetValueAnzahl(txtAnzahl_35.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1463, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1463, GetValueAnzahl(txtAnzahl_35.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1463, 0)
        End If

        If Anzahl <= 36 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1462, GetValueAnzahl(txtAnzahl_36.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1462, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1462, GetValueAnzahl(txtAnzahl_36.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1462, 0)
        End If

        If Anzahl <= 37 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1461, GetValueAnzahl(txtAnzahl_37.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1461, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1461, GetValueAnzahl(txtAnzahl_37.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1461, 0)
        End If

        If Anzahl <= 38 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1460, GetValueAnzahl(txtAnzahl_38.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1460, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1460, GetValueAnzahl(txtAnzahl_38.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1460, 0)
        End If

        If Anzahl <= 39 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1459, GetValueAnzahl(txtAnzahl_39.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1459, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1459, GetValueAnzahl(txtAnzahl_39.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1459, 0)
        End If

        ' Class 40, key 1458, is the last box whose threshold equals its single number; the boxes
        ' after it carry two numbers in their names.
        If Anzahl <= 40 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1458, GetValueAnzahl(txtAnzahl_40.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1458, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1458, GetValueAnzahl(txtAnzahl_40.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1458, 0)
        End If

        ' From here each box's threshold is one more than the first number in its name, and the
        ' keys continue downward from 1457. Example: boundary 45 is above 41, so txtAnzahl_40_45
        ' goes to the juvenile record, and 45 is at most 46, so txtAnzahl_45_50 goes to the adult
        ' record. A boundary of 41 keeps txtAnzahl_40_45 adult.
        If Anzahl <= 41 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1457, GetValueAnzahl(txtAnzahl_40_45.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1457, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1457, GetValueAnzahl(txtAnzahl_40_45.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1457, 0)
        End If

        If Anzahl <= 46 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1456, GetValueAnzahl(txtAnzahl_45_50.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1456, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1456, GetValueAnzahl(txtAnzahl_45_50.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1456, 0)
        End If

        If Anzahl <= 51 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1455, GetValueAnzahl(txtAnzahl_50_55.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1455, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1455, GetValueAnzahl(txtAnzahl_50_55.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1455, 0)
        End If

        If Anzahl <= 56 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1454, GetValueAnzahl(txtAnzahl_55_60.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1454, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1454, GetValueAnzahl(txtAnzahl_55_60.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1454, 0)
        End If

        ' The thresholds stepped by 5 up to here (41, 46, 51, 56, 61); from here they step by 10
        ' (71, 81, 91, 101).
        If Anzahl <= 61 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1453, GetValueAnzahl(txtAnzahl_60_70.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1453, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1453, GetValueAnzahl(txtAnzahl_60_70.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1453, 0)
        End If

        If Anzahl <= 71 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1452, GetValueAnzahl(txtAnzahl_70_80.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1452, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1452, GetValueAnzahl(txtAnzahl_70_80.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1452, 0)
        End If

        If Anzahl <= 81 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1451, GetValueAnzahl(txtAnzahl_80_90.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1451, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1451, GetValueAnzahl(txtAnzahl_80_90.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1451, 0)
        End If

        If Anzahl <= 91 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1450, GetValueAnzahl(txtAnzahl_90_100.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1450, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1450, GetValueAnzahl(txtAnzahl_90_100.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1450, 0)
        End If

        ' Last box, key 1449: it goes to the juvenile record only when the boundary exceeds 101.
        ' All 49 keys from 1449 to 1497 are written on both records in every call, unless a
        ' SetValue fails.
        If Anzahl <= 101 Then
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1449, GetValueAnzahl(txtAnzahl_100.Value))
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1449, 0)
        Else
            rc = rc AndAlso Beobachtung_Juvenil.Anzahlen.SetValue(1449, GetValueAnzahl(txtAnzahl_100.Value))
            rc = rc AndAlso Beobachtung.Anzahlen.SetValue(1449, 0)
        End If

        ' True only when every SetValue call in this method succeeded.
        Return rc

    End Function

#End Region

End Class
