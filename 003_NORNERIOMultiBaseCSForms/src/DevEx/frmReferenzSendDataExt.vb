Imports NORNERIO.Standard.Components

Namespace DevEx
''' <summary>
''' Listet die eigenen Referenzdaten, an deren Synchronisation man teilnimmt.
''' </summary>
''' <remarks></remarks>
Partial Public Class frmReferenzSendDataExt

    ' Konstante: Meldung "es gibt nichts zu senden"
    Private Const cNoDataToSend As String = "Es gibt keine ausstehenden Änderungen."

    ' Kennungen der Kopfschaltflächen:
    Private Const cKnopf_CheckAll As String = "AlleWaehlen"
    ''' <summary>
    ''' The same identifier must be used by Anlegen, by Sinnbild and in Root_CustomButtonClick, or
    ''' the button can neither get its image nor be dispatched.
    ''' </summary>
    Private Const cKnopf_CheckNone As String = "KeineWaehlen"

    ' Variable: Applikation
    Private _App As BaseClasses.clsApplication

    ' Variable: Referenz-Editor
    Private _RefEditor As BaseClasses.clsReferenzEditor = Nothing

    ' Variable: Daten
    Private _Data As List(Of BaseClasses.clsReferenzTableData) = New List(Of BaseClasses.clsReferenzTableData)

    ' Variable: Flag CheckInProgress
    Private _CheckInProgress As Boolean = False


#Region " Konstruktor "
    ''' <summary>
    ''' Initialisiert das Formular
    ''' </summary>
    ''' <param name="Application">Anwendung</param>
    ''' <param name="ReferenzEditor">Referenzdienst</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Application As BaseClasses.clsApplication,
                   ByVal ReferenzEditor As BaseClasses.clsReferenzEditor)

        ' Default-Initialisierung:
        MyBase.New()

        ' Aufruf der Komponenten-Initialisierung
        InitializeComponent()

        ' Vor-Initialisieren der Controls
        InitDialog()

        ' Übergabeparameter merken
        _App = Application
        ' InitForm has to run after _App is assigned, because it exits at once while _App is
        ' Nothing. The parameterless constructor never calls it, so that form's header buttons get
        ' no images.
        _RefEditor = ReferenzEditor

        InitForm()

    End Sub

    ''' <summary>
    ''' Konstruktor: Initialisiert das Formular
    ''' </summary>
    Public Sub New()

        ' Default-Initialisierung:
        MyBase.New()

        ' Aufruf der Komponenten-Initialisierung
        InitializeComponent()

        ' Vor-Initialisieren der Controls
        InitDialog()

    End Sub


    ''' <summary>
    ''' Initialisieren der Steuerelemente und Formularelemente
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitDialog()

        ' Anlegen der Kopfschaltflächen
        Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen _
            (Root, Nothing, "Alle Tabellen auswählen", cKnopf_CheckAll)
        ' The header buttons are created here, so both constructors get them even when no
        ' application is set.
        Standard.Controls.DevEx.Kopfschaltflaechen.Anlegen _
            (Root, Nothing, "Keine Tabelle auswählen", cKnopf_CheckNone)

        ' Buttons vorkonfigurieren 
        MyBase.CancelButton = Me.FormFooter.ApplyButton
        ' Escape is mapped to the "Schließen" button, so it only closes the form and never
        ' triggers "Zurücksetzen", which discards changes.
        MyBase.AutoAcceptButton = False

    End Sub


#End Region

#Region " Öffentliche Eigenschaften "

    ''' <summary>
    ''' Anwendung
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Application As BaseClasses.clsApplication
        Get
            ' Nothing when the form was built with the parameterless constructor.
            Return _App
        End Get
    End Property


    ''' <summary>
    ''' Referenz-Editor
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property ReferenzEditor As BaseClasses.clsReferenzEditor
        Get
            Return _RefEditor
        End Get
    End Property

    ''' <summary>
    ''' Initialisieren des Formulars
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitForm()

        ' Exit Sub wenn keine Applikation gesetzt ist:
        If _App Is Nothing Then Exit Sub

        ' Kopfschaltflächen-Icons:
        Sinnbild(cKnopf_CheckAll) = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.i07208_Hervorhebung)
        Sinnbild(cKnopf_CheckNone) = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons16.i07209_Hervorhebung_verwerfen)
    End Sub

    ''' <summary>
    ''' Setzt das Bild der Kopfschaltfläche mit der angegebenen Kennung
    ''' </summary>
    ''' <param name="Kennung">Kennung der Kopfschaltfläche</param>
    Private WriteOnly Property Sinnbild(ByVal Kennung As String) As System.Drawing.Image
        Set(ByVal value As System.Drawing.Image)
            ' If no header button has this identifier, the image is silently dropped.
            Dim btnKnopf As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton = Standard.Controls.DevEx.Kopfschaltflaechen.Knopf(Root, Kennung)
            If btnKnopf Is Nothing Then Exit Property
            btnKnopf.ImageOptions.Image = value
        End Set
    End Property

#End Region

#Region " Öffentliche Methoden "
    ''' <summary>
    ''' Lade Referenz-Daten
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshData()

        ' Replaces the whole list, so GetData and the send and reset loops only see tables from
        ' the most recent load.
        _Data = ReferenzEditor.DataBase_ChangedData

    End Sub

    ''' <summary>
    ''' Matches the name trimmed and case-insensitively, and the first match wins. Returns Nothing
    ''' when the table is no longer in _Data.
    ''' </summary>
    Private Function GetData(ByVal TableName As String) As BaseClasses.clsReferenzTableData

        GetData = Nothing


        For Each item In _Data
            If item.TableName.Trim.ToLower = TableName.Trim.ToLower Then
                Return item
            End If
        Next

    End Function

    ''' <summary>
    ''' Liest die Daten ein und listet sie im Formular auf.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshList()

        Dim nodTable As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim nodData As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
        Dim tmpDS As DataSet
        Dim strData As New System.Text.StringBuilder
        Dim strMaster As String

        ' --- Bereite auf, ermittle Feldnamen etc.

        ' Hole Aktuelle Daten
        RefreshData()

        ' Aufbereiten der Daten im TreeView
        With lstData
            .BeginUpdate()

            ' TreeView leeren
            .Nodes.Clear()

            ' Tables with no counted changes, or with no sync rows, get no node at all, so every
            ' table node has at least one child.
            For Each RefDatum As BaseClasses.clsReferenzTableData In _Data
                If RefDatum.CountNewItems = 0 Then Continue For

                ' Dataset mit den Daten füllen:
                tmpDS = ReferenzEditor.DataBase_GetSyncValues(RefDatum.TableName, RefDatum.IDFieldName, "")
                If tmpDS Is Nothing Then Continue For
                If tmpDS.Tables(0).Rows.Count = 0 Then Continue For

                Select Case RefDatum.CountNewItems
                    Case 0
                        strMaster = "(keine Änderungen)"
                    Case 1
                        strMaster = "(1 Änderung)"
                    Case Else
                        strMaster = "(" & RefDatum.CountNewItems & " Änderungen)"
                End Select

                ' füge Tabellen-Zeile zu:
                nodTable = .AppendNode(New Object() {RefDatum.TableCaption, strMaster}, Nothing)
                ' The tag holds the technical table name. AngehakteAenderungen and the
                ' double-click handler pass it to GetData.
                nodTable.Tag = RefDatum.TableName
                ' Everything starts ticked, so "Veröffentlichen" without further clicks sends all
                ' listed changes.
                nodTable.Checked = True

                ' iteriere über alle Datensätze:
                For Each row As DataRow In tmpDS.Tables(0).Rows

                    ' Bereite Record auf
                    strData.Clear()

                    ' A value is skipped if it is already contained as a substring of the text so
                    ' far. For example, "Abies" followed by "Ab" yields only "Abies".
                    For Each fld As String In RefDatum.Table.CaptionFields
                        ' prüfe ob Spalte existiert
                        If Not tmpDS.Tables(0).Columns.Contains(fld) Then Continue For

                        ' leere Werte ausblenden
                        If clsGlobalFunctions.NZ(row(fld), "").ToString.Trim = "" Then Continue For

                        ' vorhandene Werte nicht wiederholen
                        If strData.ToString.ToLower.Contains(clsGlobalFunctions.NZ(row(fld), "").ToString.Trim.ToLower) Then Continue For

                        ' Trenner, falls bereits Daten vorhanden sind
                        If strData.Length > 0 Then strData.Append("; ")

                        ' Textbaustein anfügen
                        strData.Append(clsGlobalFunctions.NZ(row(fld), "").ToString.Trim)
                    Next

                    ' Fallback: ID als Text einbringen, falls Record-Text
                    ' insgesamt leer ist:
                    If strData.Length = 0 Then strData.Append(RefDatum.TableName & "." & RefDatum.IDFieldName & "=" & CStr(clsGlobalFunctions.NZ(row(RefDatum.IDFieldName), 0)))

                    ' Baue Text: unterscheide Einfügen vs. Ändern anhand Platzhalterwert der Id:
                    Dim strID As String
                    ' A negative ID marks a record created locally and not yet known to the
                    ' service, and it is shown as INSERT. Zero and positive IDs are shown as
                    ' UPDATE. A missing ID counts as 0.
                    If CInt(clsGlobalFunctions.NZ(row(RefDatum.IDFieldName), 0)) < 0 Then
                        ' Neu (ID < 0)
                        strID = "INSERT: " & strData.ToString
                    Else
                        ' Sonst "UPDATE:"
                        strID = "UPDATE: " & strData.ToString
                    End If


                    ' füge Record-Zeile zu:
                    nodData = .AppendNode(New Object() {strID, ""}, nodTable)
                    ' The tag holds the record ID as the integer that AngehakteAenderungen casts
                    ' back and that the send loops split by sign.
                    nodData.Tag = clsGlobalFunctions.NZ(row(RefDatum.IDFieldName), 0)
                    nodData.Checked = True

                Next


            Next

            .EndUpdate()
        End With

        ' Aktivieren/Deaktivieren der Schaltflächen
        FormFooter.OKButtonEnabled = ReferenzEditor.User_IsUser AndAlso ReferenzEditor.KannVeroeffentlichen
        ' Publishing needs both a user and KannVeroeffentlichen. The footer text explains the
        ' second condition.
        FormFooter.LabelText = If(ReferenzEditor.KannVeroeffentlichen, "", "Veröffentlichen ist nur aus einer ausgelieferten Fassung möglich. Einen lokal gebauten Stand (Version 0.0.0) weist der Referenzdienst ab.")
        ' With nothing listed, publish and reset are both disabled and only "Schließen" stays
        ' usable.
        If lstData.Nodes.Count = 0 Then
            FormFooter.OKButtonEnabled = False
            FormFooter.CancelButtonEnabled = False
            lblInfo.Text = cNoDataToSend
            ZeigeHinweis(True)
        Else
            FormFooter.CancelButtonEnabled = True
            ZeigeHinweis(False)
        End If

    End Sub

    ''' <summary>
    ''' Blendet zwischen Infotext und Tree-List um
    ''' </summary>
    ''' <param name="bHinweis">Flag ob Hinweistext anzuzeigen ist</param>
    Private Sub ZeigeHinweis(ByVal bHinweis As Boolean)

        ' Both layout items occupy the same place, so exactly one of them is shown at any time.
        itemInfo.Visibility = Sichtbarkeit(bHinweis)
        itemBaum.Visibility = Sichtbarkeit(Not bHinweis)

    End Sub
    ''' <summary>
    ''' Übersetzt Boolean in entsprechenden Sichbarkeitswert
    ''' </summary>
    ''' <param name="bSichtbar">Flag Sichtbar</param>
    ''' <returns>LayoutVisibility mit Always oder Never</returns>
    Private Shared Function Sichtbarkeit(ByVal bSichtbar As Boolean) As DevExpress.XtraLayout.Utils.LayoutVisibility

        Return If(bSichtbar, DevExpress.XtraLayout.Utils.LayoutVisibility.Always, DevExpress.XtraLayout.Utils.LayoutVisibility.Never)

    End Function


    ''' <summary>
    ''' Liefert die angehakten Datensätze als Liste von (MasterTable, List(ID))
    ''' </summary>
    ''' <returns>Liste je Tabelle aller markierten Datensätze</returns>
    Private Function AngehakteAenderungen() As List(Of KeyValuePair(Of String, List(Of Integer)))
        ' Lists one entry per ticked table, in tree order, with the IDs of its ticked records. A
        ' ticked table with no ticked records yields an empty list, which the send and reset loops
        ' skip.
        AngehakteAenderungen = New List(Of KeyValuePair(Of String, List(Of Integer)))

        Dim intListe As List(Of Integer)
        For Each nodTable As DevExpress.XtraTreeList.Nodes.TreeListNode In lstData.Nodes

            ' Prüfe, ob der Table-Knoten angehakt ist
            If Not nodTable.Checked Then Continue For

            intListe = New List(Of Integer)
            For Each nodDaten As DevExpress.XtraTreeList.Nodes.TreeListNode In nodTable.Nodes

                ' Prüfe, ob der Data-Knoten angehakt ist
                If nodDaten.Checked Then intListe.Add(CType(nodDaten.Tag, Integer))
            Next

            AngehakteAenderungen.Add(New KeyValuePair(Of String, List(Of Integer))(nodTable.Tag.ToString, intListe))
        Next
    End Function

    ''' <summary>
    ''' Sendet die angehakten Aenderungen
    ''' </summary>
    Private Sub SendData()
        ' Sende vorhandene Daten

        ' Anzahl ermitteln
        Dim intCount As Integer = 0
        Dim itmData As BaseClasses.clsReferenzTableData
        Dim intIDList As List(Of Integer)
        Dim intList As New List(Of Integer)

        Try
            ' Mauszeiger
            Cursor.Current = Cursors.WaitCursor
            ' Lets the wait cursor be drawn before the blocking transfer starts.
            System.Windows.Forms.Application.DoEvents()

            ' Übertragung
            _App.BusyStart("ReferenzSendData")

            ' Iteriere über alles, was in der Baumansicht markiert ist
            Dim lstItems As List(Of KeyValuePair(Of String, List(Of Integer))) = AngehakteAenderungen()
            For Each pair As KeyValuePair(Of String, List(Of Integer)) In lstItems
                ' The progress maximum is the total number of ticked records across all tables,
                ' and each record advances it by one.
                intCount += pair.Value.Count
            Next
            With FormFooter
                .ProgressMinimum = 0
                .ProgressMaximum = intCount
                .ProgressStep = 1
                .ProgressValue = 0
                .ProgressVisible = True
            End With

            ' Iteriere über die gewählten Tabellen, schicke sukzessive die Daten zu:
            For Each pair As KeyValuePair(Of String, List(Of Integer)) In lstItems

                ' Hole Metadaten der Referenztabelle:
                itmData = GetData(pair.Key)

                ' A table that has vanished from _Data since the list was built is skipped without
                ' advancing progress.
                If itmData Is Nothing Then Continue For

                ' soweit es gibt, was zu tun gibt:
                If itmData.CountNewItems = 0 Then Continue For

                ' Senden der Objekte aus der Liste
                intIDList = pair.Value
                If intIDList.Count > 0 Then
                    intList.Clear()

                    ' Sende neue Items zuerst (ID Blockweise)
                    For intItem As Integer = 0 To intIDList.Count - 1
                        ' Within a table, every negative ID is sent before any non-negative one. A
                        ' batch is flushed once it exceeds 100 IDs, so a call carries at most 101.
                        ' For example, 250 new IDs go out as 101, 101 and 48. The flush after the
                        ' loop catches the remainder when the last index belongs to the other
                        ' group.
                        If intIDList(intItem) >= 0 Then Continue For

                        ' Add DBID to list of item to send
                        intList.Add(intIDList(intItem))
                        ' One step per ID placed in a batch.
                        FormFooter.ProgressPerformStep()

                        ' Speichern wenn mehr als 100 vorliegen
                        If intList.Count > 100 Or intItem = intIDList.Count - 1 Then

                            ' Send to Server
                            ReferenzEditor.Do_SendData(itmData.TableName, itmData.IDFieldName, intList, False)

                            ' Clear for next items
                            intList.Clear()
                        End If
                    Next
                    ' Senden von restlichen Items
                    If intList.Count > 0 Then
                        ' Send to Server
                        ReferenzEditor.Do_SendData(itmData.TableName, itmData.IDFieldName, intList, False)

                        ' Clear for next items
                        intList.Clear()
                    End If

                    ' Ändern bestehender Items (DBId >= 0)
                    intList.Clear()
                    For intItem As Integer = 0 To intIDList.Count - 1
                        ' Same batching for existing records: at most 101 IDs per call, with the
                        ' remainder flushed after the loop.
                        If intIDList(intItem) < 0 Then Continue For

                        ' Add DBID to list of item to send
                        intList.Add(intIDList(intItem))
                        FormFooter.ProgressPerformStep()

                        ' Speichern wenn mehr als 100 vorliegen
                        If intList.Count > 100 Or intItem = intIDList.Count - 1 Then

                            ' Send to Server
                            ReferenzEditor.Do_SendData(itmData.TableName, itmData.IDFieldName, intList, False)

                            ' Clear for next items
                            intList.Clear()
                        End If
                    Next
                    ' Senden von restlichen Items
                    If intList.Count > 0 Then
                        ' Send to Server
                        ReferenzEditor.Do_SendData(itmData.TableName, itmData.IDFieldName, intList, False)

                        ' Clear for next items
                        intList.Clear()
                    End If

                End If

            Next

            ' Über dieses Dialog ist entschieden
            DialogResult = DialogResult.OK
            System.Windows.Forms.Application.DoEvents()

        Catch exObject As System.Exception
            ' The original error stays available as InnerException. Finally still runs afterwards.
            FormFooter.ProgressVisible = False
            Cursor.Current = Cursors.Default
            Throw New Exception("Das Veröffentlichen der Änderungen war nicht erfolgreich.", exObject)

        Finally
            FormFooter.ProgressVisible = False
            Cursor.Current = Cursors.Default
            ' The key must match the one passed to BusyStart.
            _App.BusyEnd("ReferenzSendData")
            ' Raised whenever anything was ticked, even when the transfer failed partway.
            ' Listeners therefore have to reload rather than assume success.
            If intCount > 0 Then RaiseEvent DataSended()
        End Try
    End Sub


    ''' <summary>
    ''' Verwirft die angehakten Aenderungen
    ''' </summary>
    Private Sub CancelData()
        ' Verwerfe vorhandene Daten

        ' Anzahl ermitteln
        Dim intCount As Integer = 0

        Dim itmData As BaseClasses.clsReferenzTableData
        Dim intIDList As List(Of Integer)
        Dim intList As New List(Of Integer)

        Try

            ' Mauszeiger
            Cursor.Current = Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()

            ' Übertragung
            _App.BusyStart("ReferenzCancelData")

            ' Iteriere über alles, was in der Baumansicht markiert ist
            Dim lstItems As List(Of KeyValuePair(Of String, List(Of Integer))) = AngehakteAenderungen()
            For Each pair As KeyValuePair(Of String, List(Of Integer)) In lstItems
                intCount += pair.Value.Count
            Next
            With FormFooter
                .ProgressMinimum = 0
                .ProgressMaximum = intCount
                .ProgressStep = 1
                .ProgressValue = 0
                .ProgressVisible = True
            End With

            ' Iteriere über die gewählten Tabellen, verwerfe die Daten:
            For Each pair As KeyValuePair(Of String, List(Of Integer)) In lstItems

                ' Hole Metadaten der Referenztabelle:
                itmData = GetData(pair.Key)
                If itmData Is Nothing Then Continue For

                ' soweit es gibt, was zu tun gibt:
                If itmData.CountNewItems = 0 Then Continue For

                ' Verwerfen der Objekte aus der Liste
                intIDList = pair.Value

                If intIDList.Count > 0 Then

                    ' Verarbeite die NewItems
                    Select Case itmData.TableName.Trim.ToLower
                        ' For this table, the ticked rows with Flag_Sync=0 are deleted. Its
                        ' records do not advance the progress bar.
                        Case "tblDeletedArten".ToLower
                            ' Ausgewählte löschen
                            _App.NetObjects.Access.Execute(ReferenzEditor.DataBase.Connection,
                                                           "DELETE FROM tblDeletedArten WHERE Flag_Sync=0 AND " & itmData.IDFieldName & " IN (" & String.Join(",", intIDList) & ")",
                                                           0,
                                                           ReferenzEditor.DataBase.Transaction,
                                                           True)

                        Case Else
                            ' Batches are flushed once they exceed 50 IDs, so a call carries at
                            ' most 51. For example, 120 IDs go out as 51, 51 and 18. The last
                            ' index always triggers a flush, because no ID is skipped.
                            intList.Clear()
                            For intItem As Integer = 0 To intIDList.Count - 1

                                ' Add DBID to list of item to send
                                intList.Add(intIDList(intItem))
                                FormFooter.ProgressPerformStep()

                                ' Speichern wenn mehr als 50 vorliegen
                                If intList.Count > 50 Or intItem = intIDList.Count - 1 Then

                                    ' Restore in Database
                                    ReferenzEditor.Do_UpdateData(itmData.TableName, itmData.IDFieldName, intList, False)

                                    ' Clear for next items
                                    intList.Clear()
                                End If
                            Next
                            ' Löschen von restlichen Items
                            If intList.Count > 0 Then
                                ' Restore in Database
                                ReferenzEditor.Do_UpdateData(itmData.TableName, itmData.IDFieldName, intList, False)

                                ' Clear for next items
                                intList.Clear()
                            End If

                    End Select
                End If
            Next


            ' Über dieses Dialog ist entschieden
            DialogResult = DialogResult.OK
            System.Windows.Forms.Application.DoEvents()

        Catch exObject As System.Exception
            ' Progress is hidden in Finally, which still runs after this rethrow.
            Cursor.Current = Cursors.Default
            Throw New Exception("Das Verwerfen der Änderungen war nicht erfolgreich.", exObject)

        Finally
            FormFooter.ProgressVisible = False
            Cursor.Current = Cursors.Default
            _App.BusyEnd("ReferenzCancelData")
            ' As with DataSended, this is raised even if restoring failed partway.
            If intCount > 0 Then RaiseEvent DataRestored()
        End Try
    End Sub

#End Region

#Region " Verarbeitung:  FormFooter_ApplyButtonClick "
    ''' <summary>
    ''' "Schließen" only closes the form and never sends or discards anything.
    ''' </summary>
    Private Sub FormFooter_ApplyButtonClick() Handles FormFooter.ApplyButtonClick

        MyBase.Close()

    End Sub

#End Region

#Region " Verarbeitung:  FormFooter_CancelButtonClick "
    ''' <summary>
    ''' Resetting runs only after the OK confirmation. The list is then reloaded so restored entries
    ''' drop out. If CancelData throws, the exception leaves the handler and the list is not
    ''' refreshed.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick

        ' Nachfrage:
        If clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, _App.Version.AppTitle, "Änderungen zurücksetzen?", CType(65535, Microsoft.Samples.TaskDialogIcon), "Möchten Sie die ausgewählten Änderungen wirklich zurücksetzen?", Microsoft.Samples.TaskDialogCommonButtons.OKCancel, "", 150, "", CType(65533, Microsoft.Samples.TaskDialogIcon)) <> clsGlobalFunctions.AKTaskDialogCommonButtons.OK Then Exit Sub

        ' Aktion ausführen
        CancelData()

        ' Update List
        RefreshList()

    End Sub
#End Region

#Region " Verarbeitung:  FormFooter_OKButtonClick "
    ''' <summary>
    ''' If SendData throws, the exception leaves the handler before RefreshList and before the
    ''' messages are shown.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick

        ' Nachfrage:
        If clsGlobalFunctions.ShowTaskDialog(_App.System.MainWindow, _App.Version.AppTitle, "Änderungen veröffentlichen?", CType(65535, Microsoft.Samples.TaskDialogIcon), "Möchten Sie die ausgewählten Änderungen jetzt veröffentlichen?", Microsoft.Samples.TaskDialogCommonButtons.YesNo, "", 150, "", CType(65533, Microsoft.Samples.TaskDialogIcon)) <> Microsoft.Samples.TaskDialogResult.Yes Then Exit Sub

        ' Meldungen-Liste des Referenz-Editors vorher leeren, damit nur Meldungen
        ' der aktuellen Veröffentlichung gezeigt werden.
        ReferenzEditor.Meldungen.Clear()

        ' Aktion ausführen
        SendData()

        ' Update List
        RefreshList()

        ' Nachlese: zeige die Meldungen, die der Referenz-Editor
        ' beim Veröffentlichen gewählter Einträge ggf. zu bedenken
        ' gegeben hat:
        If ReferenzEditor.Meldungen.Count > 0 Then
            ' The list has already been reloaded at this point, so the entries still shown are the
            ' ones that were not published.
            Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Me,
                "Nicht alle Änderungen veröffentlicht",
                "Nicht alle Änderungen wurden veröffentlicht:" & vbCrLf &
                vbCrLf &
                String.Join(vbCrLf & vbCrLf, ReferenzEditor.Meldungen) & vbCrLf &
                vbCrLf &
                "Die übrigen Änderungen bleiben in der Liste und können erneut veröffentlicht werden.",
                _App.Version.AppTitle,
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub


#End Region

#Region " Verarbeitung:  Kopfschaltflächen "

    ''' <summary>
    ''' Unterscheidet die Kopfschaltflächen nach ihrer Kennung.
    ''' </summary>
    ''' <param name="sender">Quelle des Ereignisses</param>
    ''' <param name="e">Ereignis-Argumente mit Schlüsselinformation</param>
    Private Sub Root_CustomButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) _
        Handles Root.CustomButtonClick

        Select Case Standard.Controls.DevEx.Kopfschaltflaechen.KennungVon(e)
            Case cKnopf_CheckAll
                AlleHaken(True)
            Case cKnopf_CheckNone
                AlleHaken(False)
        End Select
    End Sub


    ''' <summary>
    ''' Hakt alle Tabellen- und Änderungs-Knoten an
    ''' </summary>
    ''' <param name="bAngehakt">Flag ob anhaken</param>
    Private Sub AlleHaken(ByVal bAngehakt As Boolean)
        With lstData
            .BeginUpdate()
            ' Sets tables and records explicitly, so the result never depends on the propagation
            ' in lstData_AfterCheckNode.
            For L0 As Integer = 0 To .Nodes.Count - 1
                .Nodes(L0).Checked = bAngehakt
                For L1 As Integer = 0 To .Nodes(L0).Nodes.Count - 1
                    .Nodes(L0).Nodes(L1).Checked = bAngehakt
                Next
            Next
            .EndUpdate()
        End With
    End Sub
#End Region

#Region " Verarbeitung:  lstData_AfterCheckNode "

    Private Sub lstData_AfterCheckNode(sender As Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles lstData.AfterCheckNode

        ' Setting Checked inside this handler could re-enter it. The flag keeps the propagation to
        ' a single level.
        If _CheckInProgress Then Exit Sub

        With lstData
            .BeginUpdate()

            ' For a table node, all records copy the table's tick.
            If e.Node.Nodes.Count > 0 Then
                ' Knoten: Haken bei Kindern übernehmen
                _CheckInProgress = True
                For intItem As Integer = 0 To e.Node.Nodes.Count - 1
                    e.Node.Nodes(intItem).Checked = e.Node.Checked
                Next

                _CheckInProgress = False
            ElseIf e.Node.ParentNode IsNot Nothing Then
                ' Leaf: Haken bei Vater oder weiteren Kindern prüfen
                Dim blnChecked As Boolean = False
                ' For a record, the table stays ticked while at least one sibling is ticked.
                ' Unticking the last ticked of three records unticks the table as well.
                For Each nodSibbling As DevExpress.XtraTreeList.Nodes.TreeListNode In e.Node.ParentNode.Nodes
                    If nodSibbling.Checked Then
                        blnChecked = True
                        Exit For
                    End If
                Next
                If e.Node.ParentNode.Checked <> blnChecked Then
                    ' Haken setzen
                    _CheckInProgress = True

                    ' Haken des Mutterknotens nachziehen:
                    e.Node.ParentNode.Checked = blnChecked
                    _CheckInProgress = False
                End If

            End If
            .EndUpdate()
        End With
    End Sub
#End Region

#Region " Verarbeitung:  lstData_DoubleClick "

    Private Sub lstData_DoubleClick(sender As Object, e As EventArgs) Handles lstData.DoubleClick
        Dim epArgs As System.Windows.Forms.MouseEventArgs = TryCast(e, System.Windows.Forms.MouseEventArgs)
        ' A plain EventArgs carries no location, so the current cursor position is used instead.
        Dim pt As Point = If(epArgs IsNot Nothing, epArgs.Location, lstData.PointToClient(Cursor.Position))
        Dim tthit As DevExpress.XtraTreeList.TreeListHitInfo = lstData.CalcHitInfo(pt)

        If tthit.Node Is Nothing Then Exit Sub

        ' Only record rows under a table open an item, and table rows are ignored.
        If tthit.Node.Nodes.Count > 0 Then Exit Sub
        If tthit.Node.ParentNode Is Nothing Then Exit Sub


        Dim RefDatum As BaseClasses.clsReferenzTableData = GetData(tthit.Node.ParentNode.Tag.ToString)
        If RefDatum Is Nothing Then Exit Sub

        ' The tag may be negative for records that are not yet published.
        If IsNumeric(tthit.Node.Tag.ToString) Then
            RaiseEvent OpenItem(RefDatum.TableName, CInt(tthit.Node.Tag.ToString))
        End If

    End Sub

#End Region


#Region " Ereignis:  DataSended "
    ''' <summary>
    ''' IDValue is negative for records that exist only locally.
    ''' </summary>
    Public Event OpenItem(ByVal TableName As String, ByVal IDValue As Integer)

    ''' <summary>
    ''' Es wurden Daten veröffentlicht
    ''' </summary>
    Public Event DataSended()

#End Region
#Region " Ereignis:  DataRestored "
    ''' <summary>
    ''' Es wurden Daten wiederhergestellt (Verworfen)
    ''' </summary>
    Public Event DataRestored()

#End Region

End Class
End Namespace
