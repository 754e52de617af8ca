' Exports selected observation records to a REST portal through clsREST_InSax. StartExport
' validates the credentials, logs in and opens an optional progress window. DoExport then reads
' the records from the Access database, filters and adjusts them, uploads them as one DataTable
' and collects the portal's per-record errors. The two calls must run in that order, because
' StartExport creates the REST client and stores the session token that DoExport uses. WorkState
' is shared between DoExport and the progress window's cancel handler, which sets CancelQuestioned
' to stop the running loop. Rejected records and portal errors gather in ExportErrors and
' NumWorkError, and the four events report the outcome.
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class clsExport_REST_InSax

    ''' <summary>
    ''' Passed to AddErrorLog as the source name for every error logged by this class.
    ''' </summary>
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Holds the GUIDs to export. Its Count sets the progress maximum, and its Querys supply the
    ''' GUID lists pasted into the SQL IN clause, one query per entry.
    ''' </summary>
    Private _Observations As clsGUIDCollection = Nothing
    Private _Properties As clsExport_REST_InSax_Properties = Nothing
    ''' <summary>
    ''' Created lazily by the REST property. DoExport reads this field directly, so it is only set
    ''' once StartExport has gone through the property.
    ''' </summary>
    Private _REST As clsREST_InSax = Nothing

    ''' <summary>
    ''' Built on the first returned row as an empty copy of that query's schema; stays Nothing if no
    ''' query returns a row, which DoExport treats as nothing to upload.
    ''' </summary>
    Private _DataTable_Export As DataTable = Nothing
    Private _GUIDs_Export_Beobachter As New List(Of String)
    Private _GUIDs_Export_Herkunft As New List(Of String)
    Private _GUIDs_Export_Sammlung As New List(Of String)
    Private _GUID_Export As String = ""
    ''' <summary>
    ''' Filled with records rejected locally before the upload and with errors the portal reports
    ''' afterwards; cleared at each StartExport.
    ''' </summary>
    Private _ExportErrors As New List(Of clsLogItem)

    ''' <summary>
    ''' NoWork means idle, and StartExport refuses to run in any other state. DoExport sets
    ''' InProgress, and the cancel handler sets CancelQuestioned. Every exit path of DoExport
    ''' returns it to NoWork.
    ''' </summary>
    Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
    Private _NumToWork As Integer = 0
    ''' <summary>
    ''' Counts rows read during DoExport, then is overwritten with the number of rows actually
    ''' handed to the upload.
    ''' </summary>
    Private _NumWorkDone As Integer = 0
    Private _NumWorkError As Integer = 0
    Public Event WorkDone()
    Public Event WorkCanceled()
    Public Event ShowWaitBar(InfoText As String)
    Public Event CloseWaitBar()
    ''' <summary>
    ''' Stays Nothing when ShowProgress is False, so every progress call in this class is guarded by
    ''' a Nothing check.
    ''' </summary>
    Private WithEvents _Progress As frmProgress
    Private _ShowProgress As Boolean = True

#Region "Properties"
    Public ReadOnly Property ExportErrors As List(Of clsLogItem)
        Get
            Return _ExportErrors
        End Get
    End Property
    Private ReadOnly Property REST As clsREST_InSax
        Get
            If _REST Is Nothing Then _REST = New clsREST_InSax(_App)
            Return _REST
        End Get
    End Property
    ''' <summary>
    ''' The setter trims the value, so it must not be Nothing.
    ''' </summary>
    Public Property GUID_Export As String
        Get
            Return _GUID_Export
        End Get
        Set(ByVal value As String)
            _GUID_Export = value.Trim
        End Set
    End Property
    Public Property Properties As clsExport_REST_InSax_Properties
        Get
            Return _Properties
        End Get
        Set(ByVal value As clsExport_REST_InSax_Properties)
            _Properties = value
        End Set
    End Property
    Public Property ShowProgress As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(value As Boolean)
            _ShowProgress = value
        End Set
    End Property
    Public ReadOnly Property Application As clsApplication
        Get
            Return _App
        End Get
    End Property
    Public Property Observations As clsGUIDCollection
        Get
            Return _Observations
        End Get
        Set(ByVal value As clsGUIDCollection)
            _Observations = value
        End Set
    End Property
    Public Property WorkState As clsEnums.eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal value As clsEnums.eExportState)
            _WorkState = value
        End Set
    End Property
    Public ReadOnly Property NumToWork As Integer
        Get
            Return _NumToWork
        End Get
    End Property
    Public ReadOnly Property NumWorkDone As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property
    Public ReadOnly Property NumWorkError As Integer
        Get
            Return _NumWorkError
        End Get
    End Property
#End Region
#Region "Constructor / Destructor"
    ''' <summary>
    ''' Creates an empty observation collection bound to the same application, so Observations is
    ''' never Nothing unless a caller replaces it.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        _App = Application
        _Observations = New clsGUIDCollection(_App)
    End Sub
#End Region
#Region "Methods"

    ''' <summary>
    ''' Returns True only when all checks pass and the login succeeds; each failed check shows a
    ''' message box and returns False. It leaves WorkState at NoWork, so DoExport is the call that
    ''' marks the export as running.
    ''' </summary>
    Public Function StartExport() As Boolean
        Dim Err_Txt As String = ""

        Try
            ' A second start while an export is running or a cancel is pending is refused without
            ' a message.
            If _WorkState <> clsEnums.eExportState.NoWork Then Return False

            _NumToWork = _Observations.Count
            _NumWorkDone = 0
            _NumWorkError = 0
            _ExportErrors.Clear()

            If _NumToWork = 0 Then
                MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If Me.Properties.EMailAdresse.Trim = "" Then
                MessageBox.Show("Es ist keine E-Mail-Adresse festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If Me.Properties.Password.Trim = "" Then
                MessageBox.Show("Es ist kein Kennwort festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' CheckLoginData returns the session token on success; an empty or blank result is
            ' treated as invalid credentials.
            Err_Txt = Me.REST.CheckLoginData(Me.Properties.ClientID, Me.Properties.EMailAdresse, Me.Properties.Password)
            If Err_Txt.Trim = "" Then
                MessageBox.Show("Es sind keine gültigen Zugangsdaten festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' The token is kept on Properties because DoExport passes Properties.SessionToken to
            ' UploadData.
            Me.Properties.SessionToken = Err_Txt

            ' The progress bar advances once per row read, whether the row is later rejected or
            ' not, up to NumToWork steps.
            If _ShowProgress Then
                _Progress = New frmProgress(False)
                With _Progress
                    .AllowCancel = True
                    .Title = _App.Version.AppTitle
                    .MinValue = 0
                    .MaxValue = NumToWork
                    .Value = 0
                    .Increment = 1
                    .InfoText = "Daten werden zusammengestellt... Bitte warten..."
                    .Show(_App.System.MainWindow)
                    .Refresh()
                End With
                ' Lets the new form paint before the caller continues with the long-running
                ' DoExport.
                System.Windows.Forms.Application.DoEvents()
            End If

            _GUIDs_Export_Beobachter.Clear()
            _GUIDs_Export_Herkunft.Clear()
            _GUIDs_Export_Sammlung.Clear()

            Return True

        Catch ex As Exception
            ' Any exception is logged without a message box and reported as a refused start.
            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_REST_InSax", "StartExport", 0, 0, "", False)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Closes and releases the progress window if one is open; used on cancel and on unexpected
    ''' errors.
    ''' </summary>
    Private Function StopExport() As Boolean

        Try
            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress = Nothing
                System.Windows.Forms.Application.DoEvents()
            End If

            Return True

        Catch ex As Exception
            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_REST_InSax", "StopExport", 0, 0, "", False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads all selected records, rejects those that fail the local checks and uploads the rest in
    ''' one call. It returns True on completion and on cancellation, and False on an upload failure
    ''' or exception. WorkDone is raised only on completion and WorkCanceled only on cancellation.
    ''' </summary>
    Public Function DoExport() As Boolean

        Dim DS As DataSet = Nothing
        Dim DT As DataTable = Nothing
        Dim SQL As New StringBuilder
        Dim GUIDs_Daten As New List(Of String)
        Dim Tag As Nullable(Of Date) = Nothing
        Dim ID_Art As Integer = 0
        Dim X As Nullable(Of Double) = 0
        Dim Y As Nullable(Of Double) = 0
        Dim NewDR As DataRow
        Dim flgRowError As Boolean = False

        Try
            ' Clearing the export table here makes a repeated run start from an empty table
            ' instead of appending to the last one.
            _WorkState = clsEnums.eExportState.InProgress
            _DataTable_Export = Nothing

            ' GUID_Daten
            For Each GUIDs_Where As String In _Observations.Querys

                ' The builder is reused for each GUID batch, so it must be cleared before each new
                ' statement.
                SQL.Clear()

                SQL.Append("SELECT tblDaten.ID_Kategorie, tblDaten.ID_Daten, tblDaten.GUID_Daten, tblDaten.ID_Art, tblDaten.Datum AS Funddatum, tblDaten.Datum AS Funddatum_Bis, ")
                ' Funddatum_Tag is a constant 0 and Datum fills both date columns. Both date
                ' columns are replaced per row with a month or year range further down.
                SQL.Append("tblDaten.ID_GenauigkeitDatum, 0 AS Funddatum_Tag, Monat AS Funddatum_Monat, Jahr AS Funddatum_Jahr,  ")
                SQL.Append("tblDaten.Date_Create AS Erfassungsdatum, tblDaten.Ortsbezeichnung, tblDaten.GUID_Beobachter, tblDaten.GUID_Bestimmer, ")
                SQL.Append("tblDaten.GUID_Herkunft, tblDaten.Quelle, tblDaten.GUID_Sammlung, tblDaten.MTB, tblDaten.MTBQ, tblDaten.xWGS84 AS X, tblDaten.yWGS84 AS Y, ")
                SQL.Append("tblDaten.Hoehe, tblDaten.ID_Toleranz, tblDaten.Anzahl_Min, tblDaten.Anzahl_Max, ")
                SQL.Append("tblDaten.ID_GenauigkeitAnzahl, tblDaten.AnzahlMaennl, tblDaten.AnzahlWeibl, tblDaten.ID_Einheit, ")
                SQL.Append("tblDaten.ID_Nachweistyp, tblDaten.ID_Verhalten, tblDaten.ID_Qualitaet, tblDaten.Geprueft_Info, tblDaten.Datum_GeprueftAm,  ")
                SQL.Append("tblDaten.GUID_GeprueftVon, tblDaten.ID_Reproduktion, tblDaten.Bemerkung, tblDaten.ID_Art_Negativnachweis, ")
                SQL.Append("tblDatenZusatz.WeitereBeobachter AS WeitereBeobachter, ")
                SQL.Append("tblBeobachter.Beobachter AS Beobachter, ")
                SQL.Append("tblBestimmer.Beobachter AS Bestimmer, ")
                SQL.Append("tblGeprueft.Beobachter AS GeprueftVon, ")
                SQL.Append("tblHerkunft.Herkunft AS Herkunft, ")
                SQL.Append("tblSammlung.Sammlung AS Sammlung, ")
                SQL.Append("tblToleranz.Toleranz AS Toleranz, ")
                SQL.Append("tblEinheiten.Einheit AS Einheit, ")
                SQL.Append("tblNachweistyp.Nachweistyp AS Nachweistyp, ")
                SQL.Append("tblVerhalten.Verhalten AS Verhalten, ")
                SQL.Append("tblReproduktion.Reproduktion AS Reproduktion, ")
                SQL.Append("tblQualitaet.Qualitaet AS Qualitaet, ")
                SQL.Append("tblGenauigkeitDatum.ItemValue AS GenauigkeitDatum, ")
                SQL.Append("tblGenauigkeitAnzahl.ItemValue AS GenauigkeitAnzahl, ")
                SQL.Append("tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, ")
                SQL.Append("tblArten_Negativ.Art_Wissenschaftlich AS Art_Wissenschaftlich_Negativ ")
                SQL.Append("FROM tblDaten ")
                SQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
                SQL.Append("LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
                SQL.Append("LEFT OUTER JOIN tblArten tblArten_Negativ ON tblDaten.ID_Art_Negativnachweis=tblArten_Negativ.ID_Art ")
                SQL.Append("LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
                SQL.Append("LEFT OUTER JOIN tblBeobachter tblBestimmer ON tblDaten.GUID_Bestimmer=tblBestimmer.GUID_Beobachter ")
                SQL.Append("LEFT OUTER JOIN tblBeobachter tblGeprueft ON tblDaten.GUID_GeprueftVon=tblGeprueft.GUID_Beobachter ")
                SQL.Append("LEFT OUTER JOIN tblHerkunft ON tblDaten.GUID_Herkunft=tblHerkunft.GUID_Herkunft ")
                SQL.Append("LEFT OUTER JOIN tblSammlung ON tblDaten.GUID_Sammlung=tblSammlung.GUID_Sammlung ")
                SQL.Append("LEFT OUTER JOIN tblToleranz ON tblDaten.ID_Toleranz=tblToleranz.ID_Toleranz ")
                SQL.Append("LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit=tblEinheiten.ID_Einheit ")
                SQL.Append("LEFT OUTER JOIN tblNachweistyp ON tblDaten.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
                SQL.Append("LEFT OUTER JOIN tblVerhalten ON tblDaten.ID_Verhalten=tblVerhalten.ID_Verhalten ")
                SQL.Append("LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
                SQL.Append("LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")
                SQL.Append("LEFT OUTER JOIN tblUserRefList tblGenauigkeitDatum ON tblDaten.ID_GenauigkeitDatum=tblGenauigkeitDatum.ID_URef ")
                SQL.Append("LEFT OUTER JOIN tblUserRefList tblGenauigkeitAnzahl ON tblDaten.ID_GenauigkeitAnzahl=tblGenauigkeitAnzahl.ID_URef ")
                ' GUIDs_Where is inserted verbatim, so each Querys entry must already be a
                ' formatted value list for IN.
                SQL.Append("WHERE tblDaten.GUID_Daten IN (" & GUIDs_Where & ")")

                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)

                ' A batch that fails to load or returns no rows is skipped without logging.
                If DS Is Nothing Then Continue For
                If DS.Tables(0).Rows.Count = 0 Then Continue For

                For Each DR As DataRow In DS.Tables(0).Rows

                    ' DataTable anlegen, wenn noch nicht vorhanden
                    If _DataTable_Export Is Nothing Then
                        ' Copy keeps the columns and rows, so the rows are cleared to leave only
                        ' the schema. Every batch uses the same SELECT, so later rows match these
                        ' columns by position.
                        _DataTable_Export = DR.Table.Copy
                        _DataTable_Export.Rows.Clear()
                    End If

                    ' The new row is detached until Rows.Add; rows skipped by Continue For are
                    ' simply never added.
                    NewDR = _DataTable_Export.NewRow
                    NewDR.ItemArray = DR.ItemArray

                    If _Progress IsNot Nothing Then _Progress?.PerformStep()

                    ' This check runs before the row is counted, so a cancel stops the export
                    ' without adding this row. Nothing is uploaded and no GUIDs are registered
                    ' after a cancel.
                    If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                        StopExport()
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkCanceled()
                        Return True
                    End If

                    _NumWorkDone += 1

                    ' NZ turns a database null into 0 or an empty string for the checks below.
                    ID_Art = NZ(DR.Item("ID_Art"), 0)
                    X = DBValueToNullableDouble(DR.Item("X"))
                    Y = DBValueToNullableDouble(DR.Item("Y"))

                    ' Only rows with ID_Kategorie 5 pass; any other category, including a null
                    ' one, is logged and skipped.
                    If NZ(DR.Item("ID_Kategorie"), 0) <> 5 Then
                        _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(DR.Item("GUID_Daten"), "").ToString), "", "", "Die Art ist nicht aus der Kategorie Wirbellose.", 0, True))
                        _NumWorkError += 1
                        Continue For
                    End If

                    If _App.NetObjects.Functions.IsDummyArt(ID_Art) Then
                        _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(DR.Item("GUID_Daten"), "").ToString), "", "", "Beobachtung ist eine nicht eingepflegte Art.", 0, True))
                        _NumWorkError += 1
                        Continue For
                    End If

                    If _App.NetObjects.Functions.IsNichtKartiert(ID_Art) Then
                        _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(DR.Item("GUID_Daten"), "").ToString), "", "", "Beobachtung ist eine nicht kartierte Art.", 0, True))
                        _NumWorkError += 1
                        Continue For
                    End If

                    ' Both WGS84 coordinates are required; a row missing either one is rejected
                    ' with the field name Koordinate.
                    If Not X.HasValue OrElse Not Y.HasValue Then
                        _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(DR.Item("GUID_Daten"), "").ToString), "Koordinate", "", "Die Beobachtung besitzt keine gültige Koordinate.", 0, True))
                        _NumWorkError += 1
                        Continue For
                    End If

                    If Not Tag.HasValue Then
                        ' A null year becomes 0 through NZ, so rows without a year are rejected
                        ' here too.
                        If CInt(NZ(DR.Item("Funddatum_Jahr"), 0)) < 1753 Then
                            _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(DR.Item("GUID_Daten"), "").ToString), "Jahr", "", "Die Jahresangabe ist kleiner als 1753.", 0, True))
                            _NumWorkError += 1
                            Continue For
                        End If

                        If Not Tag.HasValue Then
                            ' The month picks the range end. For example, Jahr 2021 and Monat 4
                            ' give 1 April to 30 April, and Monat 7 gives 1 July to 31 July.
                            Select Case CInt(NZ(DR.Item("Funddatum_Monat"), 0))
                                Case 1, 3, 5, 7, 8, 10, 12
                                    NewDR.Item("Funddatum") = New Date(CInt(NZ(DR.Item("Funddatum_Jahr"), 0)), CInt(NZ(DR.Item("Funddatum_Monat"), 0)), 1)
                                    NewDR.Item("Funddatum_Bis") = New Date(CInt(NZ(DR.Item("Funddatum_Jahr"), 0)), CInt(NZ(DR.Item("Funddatum_Monat"), 0)), 31)
                                Case 4, 6, 9, 11
                                    NewDR.Item("Funddatum") = New Date(CInt(NZ(DR.Item("Funddatum_Jahr"), 0)), CInt(NZ(DR.Item("Funddatum_Monat"), 0)), 1)
                                    NewDR.Item("Funddatum_Bis") = New Date(CInt(NZ(DR.Item("Funddatum_Jahr"), 0)), CInt(NZ(DR.Item("Funddatum_Monat"), 0)), 30)
                                Case 2
                                    NewDR.Item("Funddatum") = New Date(CInt(NZ(DR.Item("Funddatum_Jahr"), 0)), 2, 1)
                                    ' February ends the day before 1 March, which handles leap
                                    ' years. Jahr 2020 gives 29 February and Jahr 2021 gives 28
                                    ' February.
                                    NewDR.Item("Funddatum_Bis") = DateAdd(DateInterval.Day, 1 * -1, New Date(CInt(NZ(DR.Item("Funddatum_Jahr"), 0)), 3, 1))
                                ' A null or out-of-range month, including 0, widens the range to
                                ' the whole year, such as 1 January to 31 December 2021.
                                Case Else
                                    NewDR.Item("Funddatum") = New Date(CInt(NZ(DR.Item("Funddatum_Jahr"), 0)), 1, 1)
                                    NewDR.Item("Funddatum_Bis") = New Date(CInt(NZ(DR.Item("Funddatum_Jahr"), 0)), 12, 31)
                            End Select
                        End If

                    End If

                    If Tag.HasValue Then
                        NewDR.Item("Tag") = Tag.Value.Day
                    End If

                    ' For a negative record the uploaded row carries the species from
                    ' ID_Art_Negativnachweis instead of the placeholder ID_Art. Its count is set
                    ' to a minimum of 0 with no maximum.
                    If Application.NetObjects.Functions.IsNegativNachweis(ID_Art) Then
                        NewDR.Item("ID_Art") = CInt(NZ(DR.Item("ID_Art_Negativnachweis"), 0))
                        NewDR.Item("Art_Wissenschaftlich") = NZ(DR.Item("Art_Wissenschaftlich_Negativ"), "")
                        NewDR.Item("Anzahl_Min") = 0
                        NewDR.Item("Anzahl_Max") = DBNull.Value
                    End If

                    _DataTable_Export.Rows.Add(NewDR)
                    ' Only GUIDs of rows that passed every check are collected for registration
                    ' under GUID_Export after the upload.
                    GUIDs_Daten.Add(NZ(DR.Item("GUID_Daten"), "").ToString)

                    ' Cancellation abholen
                    If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                        ' This second cancel check comes after the row was added, but the method
                        ' returns before any upload, so the table is discarded anyway.
                        StopExport()
                        _WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkCanceled()
                        Return True
                    End If

                Next

            Next

            ' The progress window covers only the reading phase; the upload phase is shown through
            ' the ShowWaitBar and CloseWaitBar events instead.
            If _Progress IsNot Nothing Then
                _Progress.CloseProgress()
                _Progress = Nothing
                System.Windows.Forms.Application.DoEvents()
            End If

            DisposeDataset(DS)

            ' No query returned a row, so the run ends as completed with nothing uploaded and no
            ' portal call made. If rows were read but all were rejected, the table exists with
            ' zero rows and the upload still runs.
            If _DataTable_Export Is Nothing Then
                _NumWorkDone = 0
                _WorkState = clsEnums.eExportState.NoWork
                RaiseEvent WorkDone()
                Return True
            End If

            RaiseEvent ShowWaitBar("Die Daten werden zum Portal hochgeladen und geprüft.")
            ' From here NumWorkDone counts only the rows sent to the portal. For example, 10 rows
            ' read with 3 rejected leaves 7.
            _NumWorkDone = _DataTable_Export.Rows.Count

            ' ID_Art_Negativnachweis is read only for negative records above and is not uploaded.
            _DataTable_Export.Columns.Remove("ID_Art_Negativnachweis")
            ' Uses the field rather than the REST property, relying on StartExport having created
            ' the client.
            DT = _REST.UploadData(Properties.ClientID, _DataTable_Export, Properties.SessionToken)

            ' A Nothing result means the upload failed; the run ends with an error message, no
            ' GUIDs registered and no WorkDone event.
            If DT Is Nothing Then
                RaiseEvent CloseWaitBar()
                _WorkState = clsEnums.eExportState.NoWork
                Application.ShowMsgBox_Error("Der Export zum Portal " & Properties.PortalName & " war nicht erfolgreich.")
                Return False
            End If

            ' This runs after the upload, so the accepted records are registered under
            ' GUID_Export only when UploadData returned a result.
            _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, GUIDs_Daten, _GUID_Export)

            ' Each result row describes one uploaded record, identified by Identifier, with four
            ' error flags.
            For Each DR As DataRow In DT.Rows

                flgRowError = False

                ' Each set flag adds its own log item with the portal's ImportMessage. For
                ' example, a row with ErrorTaxon and ErrorDate set gives two log items under Art
                ' and Funddatum.
                If CBool(NZ(DR.Item("ErrorTaxon"), 0)) Then
                    _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(DR.Item("Identifier"), "").ToString), "Art", "", CStr(NZ(DR.Item("ImportMessage"), "")), 0, True))
                    flgRowError = True
                End If

                If CBool(NZ(DR.Item("ErrorDate"), 0)) Then
                    _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(DR.Item("Identifier"), "").ToString), "Funddatum", "", CStr(NZ(DR.Item("ImportMessage"), "")), 0, True))
                    flgRowError = True
                End If

                If CBool(NZ(DR.Item("ErrorName"), 0)) Then
                    _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(DR.Item("Identifier"), "").ToString), "Beobachter", "", CStr(NZ(DR.Item("ImportMessage"), "")), 0, True))
                    flgRowError = True
                End If

                If CBool(NZ(DR.Item("ErrorLocality"), 0)) Then
                    _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(DR.Item("Identifier"), "").ToString), "Fundpunkt", "", CStr(NZ(DR.Item("ImportMessage"), "")), 0, True))
                    flgRowError = True
                End If

                ' A record counts once in NumWorkError however many flags it has, so NumWorkError
                ' stays comparable with NumWorkDone.
                If flgRowError Then _NumWorkError += 1

            Next

            RaiseEvent CloseWaitBar()
            _WorkState = clsEnums.eExportState.NoWork
            RaiseEvent WorkDone()
            Return True

        Catch ex As Exception
            ' Any exception during reading or upload is logged without a message box. The progress
            ' window and wait bar are closed, and the state is reset so a new StartExport is
            ' accepted.
            _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_REST_InSax", "DoExport", 0, 0, "", False)
            StopExport()
            RaiseEvent CloseWaitBar()
            _WorkState = clsEnums.eExportState.NoWork
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs when the user presses cancel on the progress window. A No answer leaves the export
    ''' running unchanged.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        ' DoExport checks this state before and after each row, so the running loop stops at the
        ' next check and raises WorkCanceled.
        _WorkState = clsEnums.eExportState.CancelQuestioned
        _Progress.CloseProgress()
        System.Windows.Forms.Application.DoEvents()
    End Sub
#End Region

End Class
