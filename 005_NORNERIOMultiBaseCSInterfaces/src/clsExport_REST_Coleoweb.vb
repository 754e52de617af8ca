' Exports selected observation records to the Coleoweb REST service in batches, with an optional
' progress dialog and a cancel option. A caller fills Observations and sets Properties, then calls
' StartExport, which validates the input and login and shows the dialog; only if it returns True
' should DoExport be called. DoExport reads each batch of records from the database, maps each row
' to a clsREST_Coleoweb_Beobachtung and sends the batch through the lazily created REST client. It
' then stamps the collected record GUIDs with GUID_Export. WorkState is shared with the cancel
' handler, which requests a stop that DoExport honours after each row and after each batch.
Imports NORNERIO.MultiBaseCS.BaseClasses

Friend Class clsExport_REST_Coleoweb

#Region "Deklarationen"

    ''' <summary>
    ''' Passed as the source name with every AddErrorLog call of this class.
    ''' </summary>
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    '--- Lokale Variablen -------------------------------------------------

    Private _Observations As clsGUIDCollection = Nothing

    ' Das Applikations-Objekt
    Private _App As clsApplication = Nothing

    ''' <summary>
    ''' Supplies the user name and hashed password that StartExport checks and DoExport sends with
    ''' every batch.
    ''' </summary>
    Private _Properties As clsExport_REST_Coleoweb_Properties = Nothing
    Private _REST As clsREST_Coleoweb = Nothing


    ' Dieser Schlüssel wird für den Export verwendet 
    Private _GUID_Export As String = ""
    ' Protokollierung der beim Export aufgetretenen Fehler
    Private _ExportErrors As New List(Of Standard.Components.clsLogItem)
    ' Status des Exports
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
    ''' <summary>
    ''' Set by StartExport from the number of GUIDs; it also sizes the progress dialog.
    ''' </summary>
    Private _NumToWork As Integer = 0
    ''' <summary>
    ''' Summed from the counts returned by SetBeobachtungen, so records rejected locally or by the
    ''' service are not included.
    ''' </summary>
    Private _NumWorkDone As Integer = 0


    '--- Externe Variablen ------------------------------------------------

    ' Ereignis, das auslöst wird, wenn der Export beendet werden konnte
    Public Event WorkDone()
    ' Ereignis, das auslöst wird, wenn der Export abgebrochen wurde
    Public Event WorkCanceled()


    ''' <summary>
    ''' Declared WithEvents so that _Progress_CancelClicked receives the dialog's cancel button.
    ''' </summary>
    Private WithEvents _Progress As Standard.Components.Forms.frmProgress = Nothing
    ''' <summary>
    ''' When False no dialog is created, _Progress stays Nothing, all null-checked progress calls
    ''' are skipped and the dialog's cancel button is not available.
    ''' </summary>
    Private _ShowProgress As Boolean = True


#End Region

#Region "Eigenschaften"

    ''' <summary>
    ''' Liefert eine Auflistung aller beim Export aufgetretenen Fehlerdaten zurück.
    ''' </summary>
    Public ReadOnly Property ExportErrors() As List(Of Standard.Components.clsLogItem)
        Get
            Return _ExportErrors
        End Get
    End Property

    Private ReadOnly Property REST() As clsREST_Coleoweb
        Get
            ' Created on first use with the application object and then reused for the login check
            ' and for every batch.
            If _REST Is Nothing Then _REST = New clsREST_Coleoweb(_App)
            Return _REST
        End Get
    End Property

    ''' <summary>
    ''' Legt einen Text fest, mit welchem der Export gekennzeichnet werden soll.
    ''' </summary>

    Public Property GUID_Export() As String
        Get
            Return _GUID_Export
        End Get
        Set(ByVal Value As String)
            ' Stored trimmed, so leading or trailing spaces never become part of the key written
            ' to the exported records.
            _GUID_Export = Value.Trim
        End Set
    End Property


    ''' <summary>
    ''' Legt die Objekt-Eigenschaften fest.
    ''' </summary>

    Public Property Properties() As clsExport_REST_Coleoweb_Properties
        Get
            Return _Properties
        End Get
        Set(ByVal Value As clsExport_REST_Coleoweb_Properties)
            _Properties = Value
        End Set
    End Property

    Public Property ShowProgress As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(ByVal Value As Boolean)
            _ShowProgress = Value
        End Set
    End Property


    ''' <summary>
    ''' Liefert das Applikationsobjekt zurück.
    ''' </summary>
    Public ReadOnly Property Application() As clsApplication
        Get
            Return _App
        End Get
    End Property

    ''' <summary>
    ''' Legt die Liste der zu exportierenden Beobachtungsdaten fest.
    ''' </summary>
    Public Property Observations() As clsGUIDCollection
        Get
            Return _Observations
        End Get
        Set(ByVal Value As clsGUIDCollection)
            _Observations = Value
        End Set
    End Property

    ''' <summary>
    ''' Liefert/Legt den Status des Exports fest.
    ''' </summary>

    Public Property WorkState() As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal Value As clsEnums.eExportState)
            _WorkState = Value
        End Set
    End Property

    ''' <summary>
    ''' Liefert die Anzahl der zu exportierenden Daten zurück.
    ''' </summary>
    Public ReadOnly Property NumToWork() As Integer
        Get
            Return _NumToWork
        End Get
    End Property

    ''' <summary>
    ''' Liefert die Anzahl der bereits exportierten Daten zurück.
    ''' </summary>
    Public ReadOnly Property NumWorkDone() As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property
#End Region

#Region "Konstruktor/Destruktor"

    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        ' Starts with an empty collection, so StartExport meets a count of zero and shows its
        ' warning instead of failing on Nothing.
        _Observations = New clsGUIDCollection(_App)
    End Sub


#End Region


    ''' <summary>
    ''' Initialisiert den Export. Dabei werden u.a. der Status des Objektes überprüft sowie Variablen
    ''' in einen definierten Ausgangszustand versetzt. Der Fortschrittsdialog wird eingeblendet.
    ''' </summary>

    Public Function StartExport() As Boolean

        Try

            ' Refuses to start while an export is running or a cancel is pending; DoExport sets
            ' the state back to NoWork when it ends.
            If _WorkState <> clsEnums.eExportState.NoWork Then Return False

            _NumToWork = _Observations.Count
            _NumWorkDone = 0

            ' Errors are kept per run, so ExportErrors after DoExport holds only the current
            ' export's problems.
            _ExportErrors.Clear()

            If _NumToWork = 0 Then
                MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' The local checks run first, so the REST login check is only reached when there is
            ' data, a user name and a password.
            If Me.Properties.Benutzername.Trim = "" Then
                MessageBox.Show("Es ist kein Benutzername Adresse festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            If Me.Properties.PasswordMD5.Trim = "" Then
                MessageBox.Show("Es ist kein Kennwort festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            ' Only after the service accepts the credentials are the dialog and a True result
            ' produced; every failed check shows a warning and returns False.
            If REST.CheckLoginData(Me.Properties.Benutzername, Me.Properties.PasswordMD5) = False Then
                MessageBox.Show("Es sind keine gültigen Zugangsdaten festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

            If _ShowProgress = True Then
                _Progress = New Standard.Components.Forms.frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    ' Two steps are planned per record, e.g. 50 records give a range of 0 to 100;
                    ' DoExport performs one step per row itself and passes the dialog to
                    ' SetBeobachtungen.
                    .MaxValue = NumToWork * 2
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Daten werden exportiert... Bitte warten..."
                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With
                ' Lets pending window messages run so the dialog is drawn before DoExport starts
                ' its work.
                System.Windows.Forms.Application.DoEvents()
            End If

            Return True

        Catch ex As Exception
            ' On an exception the failure is logged and False returned; WorkState is left
            ' unchanged.
            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_REST_Coleoweb", "StartExport", 0, 0, "", False)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Beendet den Export. Dabei wird u.a. der Fortschrittsdialog geschlossen.
    ''' </summary>
    Private Function StopExport() As Boolean

        Try
            ' Called on each exit of DoExport; it is harmless when no dialog was shown.
            If _Progress IsNot Nothing Then _Progress.CloseProgress()
            ' Clearing the field makes later null checks skip the dialog and stops its events from
            ' reaching this object.
            _Progress = Nothing

            System.Windows.Forms.Application.DoEvents()
            Return True

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_REST_Coleoweb", "StopExport", 0, 0, "", False)
            Return False
        End Try

    End Function


    Public Function DoExport() As Boolean

        Dim Data As DataSet = Nothing
        Dim SQL As New Text.StringBuilder
        Dim ExportOK As Boolean = True
        Dim Cnt As Integer = 0
        Dim ExportGUIDs As New List(Of String)
        Dim Observations As List(Of clsREST_Coleoweb_Beobachtung)
        Dim Beobachtung As clsREST_Coleoweb_Beobachtung
        Dim Art As String = ""
        Dim Autor As String = ""
        Dim Ts As Integer
        Dim Genus As String = ""
        Dim ExportErr As List(Of Standard.Components.clsLogItem) = Nothing
        Dim Land As String = ""

        Try
            ' DoExport does not check the state itself, so StartExport must have succeeded first.
            _WorkState = clsEnums.eExportState.InProgress

            Observations = New List(Of clsREST_Coleoweb_Beobachtung)

            ' ExportGUIDs collects the GUIDs of every batch, while Observations is emptied after
            ' each batch; the cancel paths rely on this.
            For Each Query As String In _Observations.Querys

                SQL.Clear()
                ' The INNER JOIN drops records without a matching species; the LEFT JOINs keep
                ' records that have no extra data or location, with nulls instead. The location
                ' remark is aliased as Bemerkung_Ort so it does not clash with the record's own
                ' Bemerkung.
                SQL.Append("Select tblDaten.*, tblDatenzusatz.*, tblArten.*, tblGeometrie.Bemerkung As Bemerkung_Ort FROM tblDaten ")
                SQL.Append("INNER JOIN tblArten On tblDaten.ID_Art=tblArten.ID_Art ")
                SQL.Append("LEFT OUTER JOIN tblDatenZusatz On tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                SQL.Append("LEFT OUTER JOIN tblGeometrie On tblDaten.GUID_Ort=tblGeometrie.GUID_Ort ")
                SQL.Append("WHERE tblDaten.GUID_Daten In (" & Query & ")")

                ' Runs on the application's OLEDB connection and its current transaction.
                Data = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                ' An empty or missing result skips the batch entirely, so no REST call is made for
                ' it.
                If Data Is Nothing Then Continue For
                If Data.Tables(0).Rows.Count = 0 Then Continue For

                For Each rowDaten As DataRow In Data.Tables(0).Rows

                    ' First progress step for this row.
                    If _Progress IsNot Nothing Then _Progress?.PerformStep()

                    Beobachtung = New clsREST_Coleoweb_Beobachtung()

                    ' Only records whose ID_Kategorie is 5 are exported; any other record is
                    ' logged with its formatted GUID and left out of both the batch and the GUID
                    ' list.
                    If Standard.Components.clsGlobalFunctions.NZ(rowDaten("ID_Kategorie"), 0) <> 5 Then
                        _ExportErrors.Add(New Standard.Components.clsLogItem(Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(rowDaten("GUID_Daten"), "").ToString), "ID_Kategorie", CStr(Standard.Components.clsGlobalFunctions.NZ(rowDaten("ID_Kategorie"), 0)), "Ungültige Kategorie", 0, True))
                        ' A skipped row never reaches SetBeobachtungen, so its second planned
                        ' progress step is taken here.
                        _Progress?.PerformStep()
                        Continue For
                    End If

                    Art = Standard.Components.clsGlobalFunctions.NZ(rowDaten("Art_Wissenschaftlich"), "")
                    Autor = (Standard.Components.clsGlobalFunctions.NZ(rowDaten("Art_Wissenschaftlich"), "") & " " & Standard.Components.clsGlobalFunctions.NZ(rowDaten("Autor"), "")).trim

                    ' Periods are turned into commas before CDbl_DE converts the text, e.g. "8.5"
                    ' becomes "8,5".
                    Beobachtung.xWGS84 = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(rowDaten("xWGS84"), 0).ToString.Replace(".", ","))
                    Beobachtung.yWGS84 = Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Standard.Components.clsGlobalFunctions.NZ(rowDaten("yWGS84"), 0).ToString.Replace(".", ","))

                    ' The country is derived from the coordinates just set, not read from a stored
                    ' field.
                    Land = _App.GetGeographicItem(Beobachtung.xWGS84, Beobachtung.yWGS84, BaseClasses.clsEnums.eGeographicItemGroup.Land)

                    Beobachtung.country = Land

                    Beobachtung.location = Standard.Components.clsGlobalFunctions.NZ(rowDaten("Ortsbezeichnung"), "")
                    Beobachtung.Habitat = Standard.Components.clsGlobalFunctions.NZ(rowDaten("Biotop"), "")

                    ' Null fields become "" for the test, so height is only set when the stored
                    ' value is numeric; the same holds for mtb.
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(rowDaten("Hoehe"), "")) Then Beobachtung.height = Standard.Components.clsGlobalFunctions.NZ(rowDaten("Hoehe"), 0)


                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Standard.Components.clsGlobalFunctions.NZ(rowDaten("MTB"), "")) Then Beobachtung.mtb = Standard.Components.clsGlobalFunctions.NZ(rowDaten("MTB"), 0)

                    ' IDs of 0 or null leave precision and methode unset; otherwise the text is
                    ' looked up in the in-memory tables.
                    If Standard.Components.clsGlobalFunctions.NZ(rowDaten("ID_Toleranz"), 0) > 0 Then Beobachtung.precision = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.DataAccuracy, CStr(Standard.Components.clsGlobalFunctions.NZ(rowDaten("ID_Toleranz"), 0)), BaseClasses.clsEnums.eSprache.Original)
                    If Standard.Components.clsGlobalFunctions.NZ(rowDaten("ID_Nachweistyp"), 0) > 0 Then Beobachtung.methode = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Nachweistyp, CStr(Standard.Components.clsGlobalFunctions.NZ(rowDaten("ID_Nachweistyp"), 0)), BaseClasses.clsEnums.eSprache.Original)

                    ' Each name is looked up only when its GUID field is not empty; the observer
                    ' and the determiner use the same Bearbeiter table.
                    If Standard.Components.clsGlobalFunctions.GUID_Empty(Standard.Components.clsGlobalFunctions.NZ(rowDaten("GUID_Sammlung"), "").ToString) = False Then Beobachtung.collection = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Sammlung, Standard.Components.clsGlobalFunctions.NZ(rowDaten("GUID_Sammlung"), "").ToString, BaseClasses.clsEnums.eSprache.Original)
                    If Standard.Components.clsGlobalFunctions.GUID_Empty(Standard.Components.clsGlobalFunctions.NZ(rowDaten("GUID_Beobachter"), "").ToString) = False Then Beobachtung.leg = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Bearbeiter, Standard.Components.clsGlobalFunctions.NZ(rowDaten("GUID_Beobachter"), "").ToString, BaseClasses.clsEnums.eSprache.Original)
                    If Standard.Components.clsGlobalFunctions.GUID_Empty(Standard.Components.clsGlobalFunctions.NZ(rowDaten("GUID_Bestimmer"), "").ToString) = False Then Beobachtung.det = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Bearbeiter, Standard.Components.clsGlobalFunctions.NZ(rowDaten("GUID_Bestimmer"), "").ToString, BaseClasses.clsEnums.eSprache.Original)
                    If Standard.Components.clsGlobalFunctions.GUID_Empty(Standard.Components.clsGlobalFunctions.NZ(rowDaten("GUID_Herkunft"), "").ToString) = False Then Beobachtung.project = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Herkunft, Standard.Components.clsGlobalFunctions.NZ(rowDaten("GUID_Herkunft"), "").ToString, BaseClasses.clsEnums.eSprache.Original)

                    Genus = ""
                    ' Splits at the first space: "Carabus auratus lotharingus" gives genus
                    ' "Carabus" and species "auratus lotharingus"; a name without a space leaves
                    ' genus empty and the whole name as species.
                    If Art.Contains(" ") = True Then
                        Ts = Art.IndexOf(" ")
                        Genus = Art.Substring(0, Ts).Trim
                        Art = Art.Substring(Ts + 1).Trim
                    End If
                    Beobachtung.genus = Genus
                    Beobachtung.species = Art


                    ' The query text was already run, so the builder is reused for the stage text
                    ' and rebuilt at the start of the next batch.
                    SQL.Clear()

                    If Standard.Components.clsGlobalFunctions.NZ(rowDaten("ID_Einheit"), 0) > 0 Then SQL.Append(_App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Einheit, CStr(Standard.Components.clsGlobalFunctions.NZ(rowDaten("ID_Einheit"), 0)), BaseClasses.clsEnums.eSprache.Original))

                    ' Sex is appended after the unit, e.g. a unit text "Imago" and ID_Geschlecht 2
                    ' give "Imago, weiblich"; sex alone gives just "männlich" or "weiblich".
                    If Standard.Components.clsGlobalFunctions.NZ(rowDaten("ID_Geschlecht"), 0) > 0 Then
                        If SQL.Length > 0 Then SQL.Append(", ")
                        Select Case Standard.Components.clsGlobalFunctions.NZ(rowDaten("ID_Geschlecht"), 0)
                            Case 1 : SQL.Append("männlich")
                            Case 2 : SQL.Append("weiblich")
                            Case Else : SQL.Append("Geschlecht: unbekannt")
                        End Select
                    End If

                    Beobachtung.stage = SQL.ToString

                    ' The record GUID is sent both as GUID and as ext_id.
                    Beobachtung.GUID = Standard.Components.clsGlobalFunctions.NZ(rowDaten("GUID_Daten"), "").ToString
                    Beobachtung.ext_id = Standard.Components.clsGlobalFunctions.NZ(rowDaten("GUID_Daten"), "").ToString

                    ' The minimum count of the record is sent as the count.
                    Beobachtung.count = Standard.Components.clsGlobalFunctions.NZ(rowDaten("Anzahl_Min"), 0)
                    Beobachtung.comment = Standard.Components.clsGlobalFunctions.NZ(rowDaten("Bemerkung"), "")
                    Beobachtung.pcomment = Standard.Components.clsGlobalFunctions.NZ(rowDaten("Bemerkung_Ort"), "")

                    '-------------------------------------------------------------------------------------------
                    ' Zugeordnete Daten zu diesem Datensatz speichern
                    '-------------------------------------------------------------------------------------------

                    If IsDate(Standard.Components.clsGlobalFunctions.NZ(rowDaten("Datum"), "")) Then
                        ' Only set when the stored value parses as a date; otherwise date1 keeps
                        ' its default.
                        Beobachtung.date1 = CDate(Standard.Components.clsGlobalFunctions.NZ(rowDaten("Datum"), ""))
                    End If

                    Observations.Add(Beobachtung)


                    ' GUIDs are added in step with Observations, so the last Observations.Count
                    ' entries always belong to the unsent batch.
                    ExportGUIDs.Add(Standard.Components.clsGlobalFunctions.NZ(rowDaten("GUID_Daten"), "").ToString)

                    ' Wurde während des Exports der Abbruch verlangt? 
                    If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                        ' Marks the records of the batches already sent; this batch is not sent.
                        _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, ExportGUIDs.GetRange(0, ExportGUIDs.Count - Observations.Count), _GUID_Export)
                        ' The GetRange above leaves out the current batch: with 10 GUIDs from
                        ' earlier batches and 3 collected now, ExportGUIDs holds 13, and 13 minus
                        ' 3 keeps entries 0 to 9.
                        StopExport()
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkCanceled()
                        Return True
                    End If

                Next

                ' Sends the whole batch and returns how many records were accepted; the errors it
                ' reports in ExportErr are added to ExportErrors below.
                Cnt = REST.SetBeobachtungen(Properties.Benutzername, Properties.PasswordMD5, Observations, ExportErr, _Progress)
                _NumWorkDone += Cnt

                For Each iii In ExportErr
                    _ExportErrors.Add(iii)
                Next

                ' Emptied after every send so the next batch starts fresh and the cancel count
                ' above only covers unsent rows.
                Observations.Clear()


                ' Wurde während des Exports der Abbruch verlangt? 
                If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                    ' Marks the records of the batches already sent with the export key.
                    _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, ExportGUIDs, _GUID_Export)
                    ' Here the current batch has been sent, so all collected GUIDs, including this
                    ' batch, are marked before stopping.
                    StopExport()
                    _WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()
                    Return True
                End If

            Next

            Standard.Components.clsGlobalFunctions.DisposeDataset(Data)

            ' Marks every collected record, including those the service may have rejected, with
            ' the export key; category-rejected rows were never collected.
            _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, ExportGUIDs, _GUID_Export)

            StopExport()

            _WorkState = clsEnums.eExportState.NoWork

            RaiseEvent WorkDone()

            Return ExportOK

        Catch ex As Exception
            ' On an exception the error is logged, the dialog closed and the state reset, but no
            ' event is raised and no records are marked.
            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_REST_Coleoweb", "DoExport", 0, 0, "", False)
            StopExport()
            _WorkState = clsEnums.eExportState.NoWork
            Return False
        End Try

    End Function

#Region "Ereignisse"

    ''' <summary>
    ''' Soll der Export abegrochen werden?
    ''' </summary>

    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

        Try
            ' Only a confirmed cancel sets CancelQuestioned; DoExport notices it after the next
            ' row or the next batch, and any error in this handler is ignored.
            If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                _WorkState = clsEnums.eExportState.CancelQuestioned
                _Progress.CloseProgress()
                System.Windows.Forms.Application.DoEvents()
            End If

        Catch ex As Exception
        End Try

    End Sub

#End Region

End Class
