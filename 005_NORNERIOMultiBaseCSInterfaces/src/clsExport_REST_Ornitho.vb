' Exports selected bird observations from the local database to the Ornitho.de portal through the
' REST wrapper, after filtering out records the portal cannot take. A caller fills Properties and
' Observations, then calls StartExport, which validates the credentials and the observer and may
' open a progress form; DoExport should run only after StartExport returned True. DoExport reads
' the observations batch by batch with one SQL query each, turns each accepted row into a portal
' observation with count details, and sends each batch before reading the next. Skip reasons and
' REST results collect in ExportErrors, and the shared WorkState lets the progress form's cancel
' button stop the loop between records and between batches.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.Components.InteropServices
Imports System.Text
Imports NORNERIO.Standard.BaseClasses

Friend Class clsExport_REST_Ornitho
  Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"
  Const cClassName As String = "clsExport_REST_Ornitho"
  Event WorkDone()
  Event WorkCanceled()

  ''' <summary>
  ''' This field and _Mapping below stay Nothing until the REST and Mapping properties first create
  ''' them from Application, so they should be read through those properties.
  ''' </summary>
  Private _REST As clsREST_Ornitho = Nothing
  Private _Mapping As clsMapping = Nothing

  ''' <summary>
  ''' The target export GUID handed to AddGUIDsDatenToExport at the end of a full DoExport run,
  ''' together with the exported record GUIDs; the setter trims it.
  ''' </summary>
  Private _GUID_Export As String = ""
  ''' <summary>
  ''' StartExport sets this from Observations.Count and also uses it to size the progress bar;
  ''' _NumWorkDone is reset there and grows by the count SetBeobachtungen returns for each batch.
  ''' </summary>
  Private _NumToWork As Integer = 0
  Private _NumWorkDone As Integer = 0

#Region "Properties"
  ''' <summary>
  ''' Declared WithEvents so that _Progress_CancelClicked receives the form's cancel click. It stays
  ''' Nothing when ShowProgress is False, and every _Progress?. call in DoExport then does nothing.
  ''' </summary>
  Private WithEvents _Progress As frmProgress
  Private _Application As clsApplication = Nothing
  ReadOnly Property Application() As clsApplication
    Get
      Return _Application
    End Get
  End Property
  ''' <summary>
  ''' StartExport clears this list. It gains one log item for each skipped row plus any log items
  ''' the REST wrapper returns for each batch.
  ''' </summary>
  ReadOnly Property ExportErrors As New List(Of clsLogItem)
  Property Properties As clsExport_REST_Ornitho_Properties = Nothing
  Property ShowProgress As Boolean = True
  ''' <summary>
  ''' Its Count sets the work total, and its Querys supply the comma-separated GUID lists that go
  ''' into each batch's IN clause.
  ''' </summary>
  Property Observations As clsGUIDCollection = Nothing
  Private ReadOnly Property Mapping As clsMapping
    Get
      If _Mapping Is Nothing Then _Mapping = New clsMapping(Application)
      Return _Mapping
    End Get
  End Property
  Private ReadOnly Property REST As clsREST_Ornitho
    Get
      If _REST Is Nothing Then _REST = New clsREST_Ornitho(Application)
      Return _REST
    End Get
  End Property

  ''' <summary>
  ''' Guards against re-entry: StartExport refuses to run unless the state is NoWork, DoExport sets
  ''' InProgress, the cancel handler sets CancelQuestioned, and both exit paths of DoExport set it
  ''' back to NoWork.
  ''' </summary>
  Property WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork

#End Region

  Property GUID_Export As String
    Get
      Return _GUID_Export
    End Get
    Set(ByVal value As String)
      _GUID_Export = value.Trim
    End Set
  End Property

  ReadOnly Property NumToWork As Integer
    Get
      Return _NumToWork
    End Get
  End Property

  ReadOnly Property NumWorkDone As Integer
    Get
      Return _NumWorkDone
    End Get
  End Property

  ''' <summary>
  ''' Observations starts as an empty collection bound to the same Application. Properties stays
  ''' Nothing until the caller assigns it, and StartExport needs it.
  ''' </summary>
  Sub New(Application As clsApplication)
    _Application = Application
    Observations = New clsGUIDCollection(Me.Application)
  End Sub
  ''' <summary>
  ''' Checks run in a fixed order and stop at the first failure with a warning box and False: no
  ''' observations, empty e-mail, empty password, rejected login, no observer. The login call is
  ''' made before the observer check, so it runs even when no observer is set.
  ''' </summary>
  Function StartExport() As Boolean
    If WorkState <> clsEnums.eExportState.NoWork Then Return False

    _NumToWork = Observations.Count
    _NumWorkDone = 0
    ExportErrors.Clear()

    If _NumToWork = 0 Then
      MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Return False
    End If

    If Properties.EMailAdresse.Trim = "" Then
      MessageBox.Show("Es ist keine E-Mail-Adresse festgelegt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Return False
    End If
    If Properties.Password.Trim = "" Then
      MessageBox.Show("Es ist kein Kennwort festgelegt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Return False
    End If
    ' The result of CheckLoginData overwrites Properties.Observer_ID. Any value below 1 counts as
    ' invalid credentials, and the stored ID is later written into each observation's
    ' observers_id.
    Properties.Observer_ID = REST.CheckLoginData(Properties.EMailAdresse, Properties.Password, "")
    If Properties.Observer_ID < 1 Then
      MessageBox.Show("Es sind keine gültigen Zugangsdaten festgelegt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Return False
    End If
    If GUID_Empty(Properties.GUID_Beobachter) Then
      MessageBox.Show("Es ist kein Beobachter festgelegt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Return False
    End If

    If ShowProgress = True Then
      _Progress = New frmProgress(False)
      With _Progress
        .AllowCancel = True
        .Title = Application.Version.AppTitle
        .MinValue = 0
        ' Two steps per observation: a rejected row takes both steps in phase 1, while an accepted
        ' row takes one step in DoExport and the form is then passed to SetBeobachtungen. For
        ' example, 50 observations give a range of 0 to 100.
        .MaxValue = NumToWork * 2
        .Value = 0
        .Increment = 1
        .InfoText = "Daten werden exportiert... Bitte warten..."
        .Show(Application.System.MainWindow)
        .Refresh()
      End With
      ' Lets the newly shown form paint before control returns to the caller.
      System.Windows.Forms.Application.DoEvents()
    End If

    Return True
  End Function
  ''' <summary>
  ''' Closes the progress form if there is one and clears the reference, so later _Progress?. calls
  ''' do nothing. DoExport calls this on completion and on cancellation.
  ''' </summary>
  Private Function StopExport() As Boolean
    If Not _Progress Is Nothing Then
      _Progress.CloseProgress()
    End If
    _Progress = Nothing

    System.Windows.Forms.Application.DoEvents()

    Return True
  End Function
  ''' <summary>
  ''' Relies on Properties and on the Observer_ID that StartExport set. It returns True both after a
  ''' full run and after a cancellation; WorkDone and WorkCanceled tell the two apart, and only a
  ''' full run records the exported GUIDs.
  ''' </summary>
  Function DoExport() As Boolean
    Dim DataSet As DataSet = Nothing
    Dim sSQL As New StringBuilder
    Dim sSQLDaten As New StringBuilder
    Dim sSQLDatenZusatz As New StringBuilder

    Dim DoOK As Boolean = True

    Dim BeobachtungGUIDs As New List(Of String)
    Dim Beobachtungen As New List(Of clsREST_Ornitho_Beobachtung)
    Dim lResults As List(Of clsLogItem) = Nothing
    Dim NumDone As Integer
    Dim REST_Beobachtung As clsREST_Ornitho_Beobachtung
    Dim BeobachtungMappingData As clsBeobachtungMappingData
    Dim DetailArray() As String
    Dim Beobachtung_Detail As clsREST_Ornitho_Beobachtung_Detail
    Dim Beobachtung_Details As New List(Of clsREST_Ornitho_Beobachtung_Detail)
    Dim sText As String
    Dim sAge As String
    Dim sSex As String

    WorkState = clsEnums.eExportState.InProgress

    If Not _Progress Is Nothing Then
      _Progress.FooterText = "Phase 1/2: Daten werden zusammengestellt"
      _Progress.IsShowFooterText = True
    End If

#Region "Daten lesen"
    '###########################################################
    '# Feststellung der Alters-Codes, der Geschlechts-Codes und der Portal-Kategorien
    '###########################################################
    Dim Age_Codes As New List(Of String)
    ' Collects the distinct age codes of mapping key 1311, the key later used for an observation's
    ' age. The duplicate check means each code's join and column are generated only once.
    For Each AgeCode In Mapping.Get_Key_InterfaceValues(1311)
      If Age_Codes.Contains(AgeCode) = True Then
        'OK, bereits vorhanden
      Else
        Age_Codes.Add(AgeCode)
      End If
    Next

    ' Five sex codes. Together with the age codes they name the extra count columns in the query
    ' and also the sex values of the details built from those columns.
    Dim ListSexMBCS As New List(Of String)
    With ListSexMBCS
      .Add("WF")
      .Add("MF")
      .Add("W")
      .Add("M")
      .Add("U")
    End With
    For Each SexCode In ListSexMBCS
      ' Each code adds one LEFT JOIN on tblDetails, matched case-insensitively by UserItem, and
      ' one selected column. For "WF" that is alias tabAnzahl_WF, UserItem 'Ornitho.de: Anzahl WF'
      ' and column Anzahl_WF; a row without such a detail gets a null value.
      sSQLDaten.Append("LEFT OUTER JOIN tblDetails tabAnzahl_" & SexCode.Trim.ToUpper & " ON tblDaten.GUID_Daten=tabAnzahl_" & SexCode.Trim.ToUpper & ".GUID_Daten AND UPPER(tabAnzahl_" & SexCode.Trim.ToUpper & ".UserItem)=UPPER('Ornitho.de: Anzahl " & SexCode.Trim.ToUpper & "') ")
      sSQLDatenZusatz.Append(", tabAnzahl_" & SexCode.Trim.ToUpper & ".Wert AS Anzahl_" & SexCode.Trim.ToUpper)
    Next
    For Each AgeCode In Age_Codes
      For Each SexCode In ListSexMBCS
        ' For each age code A and sex code S, another join and column follow the pattern
        ' tabAnzahl_S_A with UserItem 'Ornitho.de: Anzahl S (A)'. With k age codes the query gets
        ' 5 + 5k extra joins, and these strings are built once and reused for every batch.
        sSQLDaten.Append("LEFT OUTER JOIN tblDetails tabAnzahl_" & SexCode.Trim.ToUpper & "_" & AgeCode.Trim.ToUpper & " ON tblDaten.GUID_Daten=tabAnzahl_" & SexCode.Trim.ToUpper & "_" & AgeCode.Trim.ToUpper & ".GUID_Daten AND UPPER(tabAnzahl_" & SexCode.Trim.ToUpper & "_" & AgeCode.Trim.ToUpper & ".UserItem)=UPPER('Ornitho.de: Anzahl " & SexCode.Trim.ToUpper & " (" & AgeCode.Trim.ToUpper & ")') ")
        sSQLDatenZusatz.Append(", tabAnzahl_" & SexCode.Trim.ToUpper & "_" & AgeCode.Trim.ToUpper & ".Wert AS Anzahl_" & SexCode.Trim.ToUpper & "_" & AgeCode.Trim.ToUpper)
      Next
    Next

    '###########################################################
    '# Lesen der einzelnen Datensätze
    '###########################################################
    For Each GUIDs In Observations.Querys
      ' One query is run for each GUID batch from Observations.Querys; the builder is cleared
      ' because it is reused from batch to batch.
      sSQL.Clear()
      sSQL.Append("SELECT tblDaten.*, tblDatenZusatz.*, tblArtenIDMapping.ID_Art_SubSystem AS ID_Art_SubSystem, tabArtenIDMappingNegativnachweis.ID_Art_SubSystem AS ID_Art_SubSystem_Negativnachweis ")
      sSQL.Append(sSQLDatenZusatz.ToString)
      sSQL.Append(" FROM tblDaten ")
      sSQL.Append("INNER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
      ' Species mapping rows for subsystem 8 are joined twice: once for the observed species and
      ' once for the negative-record species. They appear as ID_Art_SubSystem and
      ' ID_Art_SubSystem_Negativnachweis, and a missing mapping gives null, which NZ turns into 0
      ' further down.
      sSQL.Append("LEFT OUTER JOIN tblArtenIDMapping ON tblDaten.ID_Art=tblArtenIDMapping.ID_Art AND tblArtenIDMapping.ID_SubSystem=8 ")
      sSQL.Append("LEFT OUTER JOIN tblArtenIDMapping tabArtenIDMappingNegativnachweis ON tblDaten.ID_Art_Negativnachweis=tabArtenIDMappingNegativnachweis.ID_Art AND tabArtenIDMappingNegativnachweis.ID_SubSystem=8 ")
      sSQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
      sSQL.Append(sSQLDaten.ToString)
      sSQL.Append("WHERE tblDaten.GUID_Daten IN (" & GUIDs & ")")

      DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sSQL.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
      ' A batch that returns no data set or no rows is passed over without any progress step or
      ' log item.
      If DataSet Is Nothing Then
        Continue For
      End If

      If DataSet.Tables(0).Rows.Count = 0 Then
        Continue For
      End If

      ' Each row goes through a chain of checks. The first check that fails logs a reason under
      ' the formatted GUID, advances the progress bar by both of the row's steps and moves on to
      ' the next row.
      For Each oRow As DataRow In DataSet.Tables(0).Rows

        '###########################################################
        '# Prüfung, ob der Datensatz dem Zeitraum entspricht
        '###########################################################
        If Properties.DatumStart.HasValue = True Then
          ' Filters on Date_Changed, the change time, not on the observation date. The start bound
          ' is compared together with its time of day.
          If CDate(NZ(oRow.Item("Date_Changed"), "")) < Properties.DatumStart.Value Then
            ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString), "", "", "Die Beobachtung wurde vor dem Startdatum geändert.", 0, True))
            _Progress?.PerformStep()
            _Progress?.PerformStep()
            Continue For
          End If
        End If
        If Properties.DatumEnde.HasValue = True Then
          ' The end bound covers the whole end day: its date part is taken and one day is added.
          ' With an end day D at 15:00 the limit becomes midnight at the start of D+1, so a change
          ' late on D still passes.
          If CDate(NZ(oRow.Item("Date_Changed"), "")) >= DateAdd(DateInterval.Day, 1, Properties.DatumEnde.Value.Date) Then
            ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString), "", "", "Die Beobachtung wurde nach dem Enddatum geändert.", 0, True))
            _Progress?.PerformStep()
            _Progress?.PerformStep()
            Continue For
          End If
        End If

        '###########################################################
        '# Prüfung, ob der Datensatz des richtigen Beobachters ist
        '###########################################################
        If GUID_Equal(NZ(oRow.Item("GUID_Beobachter"), "").ToString, Properties.GUID_Beobachter) = False Then
          ' Rows whose observer differs from Properties.GUID_Beobachter are rejected.
          ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString), "", "", "Die Beobachtung stammt nicht vom ausgewählten Beobachter.", 0, True))
          _Progress?.PerformStep()
          _Progress?.PerformStep()
          Continue For
        End If

        '###########################################################
        '# Prüfung, ob der Datensatz eine sinnvolle Datenherkunft besitzt
        '###########################################################
        If GUID_Equal(NZ(oRow.Item("GUID_Datenbankherkunft"), "").ToString, "{AA4C3C70-E6A6-41A9-BE81-59AB5517B400}") = True Then
          ' Rows whose origin matches either of two fixed origin GUIDs are rejected with the same
          ' portal-origin message.
          ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString), "", "", "Die Beobachtung stammt aus dem Portal Ornitho.de.", 0, True))
          _Progress?.PerformStep()
          _Progress?.PerformStep()
          Continue For
        End If
        If GUID_Equal(NZ(oRow.Item("GUID_Datenbankherkunft"), "").ToString, "{3C1DA8D6-4C84-40AB-8125-9660F63CA0B4}") = True Then
          ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString), "", "", "Die Beobachtung stammt aus dem Portal Ornitho.de.", 0, True))
          _Progress?.PerformStep()
          _Progress?.PerformStep()
          Continue For
        End If

        '###########################################################
        '# Kategorie in Ordnung?
        '###########################################################
        If NZ(oRow.Item("ID_Kategorie"), 0) <> 4 Then       'nur Vögel
          ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString), "", "", "Die Art ist nicht aus der Kategorie Vögel.", 0, True))
          _Progress?.PerformStep()
          _Progress?.PerformStep()
          Continue For
        End If

        '###########################################################
        '# Art-ID gültig?
        '###########################################################
        If Application.NetObjects.Functions.IsDummyArt(NZ(oRow.Item("ID_Art"), 0)) = True Then
          ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString), "", "", "Die Art ist eine nicht eingepflegte Art.", 0, True))
          _Progress?.PerformStep()
          _Progress?.PerformStep()
          Continue For
        End If
        If Application.NetObjects.Functions.IsNichtKartiert(NZ(oRow.Item("ID_Art"), 0)) = True Then
          ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString), "", "", "Die Art ist eine nicht kartierte Art.", 0, True))
          _Progress?.PerformStep()
          _Progress?.PerformStep()
          Continue For
        End If

        '###########################################################
        '# Datum gültig?
        '###########################################################
        If IsDate(NZ(oRow.Item("Datum"), "")) = False Then
          ' IsDate is applied to the raw Datum value, so the CDate call that later fills
          ' observers_datum only receives values that pass this test.
          ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString), "", "", "Die Beobachtung besitzt kein gültiges Datum.", 0, True))
          _Progress?.PerformStep()
          _Progress?.PerformStep()
          Continue For
        End If

        '###########################################################
        '# Koordinate gültig?
        '###########################################################
        If CDbl_DE(NZ(oRow.Item("xWGS84"), 0).ToString.Replace(".", ",")) = 0.0 And CDbl_DE(NZ(oRow.Item("yWGS84"), 0).ToString.Replace(".", ",")) = 0.0 Then
          ' The coordinate is rejected only when both x and y are zero; a single zero value
          ' passes. Dots are turned into commas before CDbl_DE, so a value rendered as "8.5" is
          ' passed as "8,5".
          ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString), "", "", "Die Beobachtung besitzt keine gültige Koordinate.", 0, True))
          _Progress?.PerformStep()
          _Progress?.PerformStep()
          Continue For
        End If

        '###########################################################
        '# Nur in Raster arbeiten? Dann geht es nicht!
        '###########################################################
        Select Case CInt(NZ(oRow.Item("ID_Toleranz"), 0))
          ' Tolerance IDs 5 to 8 are rejected; any other value passes, including a null read as 0.
          Case 5, 6, 7, 8
            ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString), "", "", "Die Beobachtung besitzt eine zu grobe Raster-Toleranz.", 0, True))
            _Progress?.PerformStep()
            _Progress?.PerformStep()
            Continue For
        End Select

        '###########################################################
        '# Nur mit gültigen Art-Mapping
        '###########################################################
        If Application.NetObjects.Functions.IsNegativNachweis(NZ(oRow.Item("ID_Art"), 0)) = False Then
          ' A normal record needs a subsystem mapping for its species. A negative record is
          ' checked against the negative-record species instead, and the message names whichever
          ' species has no mapping.
          If NZ(oRow.Item("ID_Art_SubSystem"), 0) = 0 Then
            ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString), "", "", "Das Art-Mapping ist nicht vorhanden (" & Application.NetObjects.ArtData.ArtData(NZ(oRow.Item("ID_Art"), 0)).DisplayText & ").", 0, True))
            _Progress?.PerformStep()
            _Progress?.PerformStep()
            Continue For
          End If
        Else
          'Negativnachweis
          If NZ(oRow.Item("ID_Art_SubSystem_Negativnachweis"), 0) = 0 Then
            ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString), "", "", "Das Art-Mapping ist nicht vorhanden (" & Application.NetObjects.ArtData.ArtData(NZ(oRow.Item("ID_Art_Negativnachweis"), 0)).DisplayText & ").", 0, True))
            _Progress?.PerformStep()
            _Progress?.PerformStep()
            Continue For
          End If
        End If

        '###########################################################
        '# Qualität der Beobachtung gut genug?
        '###########################################################
        Select Case NZ(oRow.Item("ID_Qualitaet"), 0)
          Case 1, 3 'Datenqualitäten unzureichend und unpräzise
            ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString), "", "", "Die Qualität der Beobachtung ist nicht ausreichend.", 0, True))
            _Progress?.PerformStep()
            _Progress?.PerformStep()
            Continue For
        End Select

        '###########################################################
        '# Beobachtung erzeugen/neu einlesen
        '###########################################################
        REST_Beobachtung = REST.GetBeobachtung(Properties.EMailAdresse, Properties.Password, NZ(oRow.Item("GUID_Daten"), "").ToString)
        ' GetBeobachtung looks up the portal observation by this record's GUID. If one exists and
        ' ChangedBeobachtungen is not set, the row is skipped. If ChangedBeobachtungen is set, the
        ' existing object is reused and its fields are overwritten below; otherwise a new object
        ' is created.
        If Not REST_Beobachtung Is Nothing And Properties.ChangedBeobachtungen = False Then
          ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(oRow.Item("GUID_Daten"), "").ToString), "", "", "Die Beobachtung wurde bereits exportiert.", 0, True))
          _Progress?.PerformStep()
          _Progress?.PerformStep()
          Continue For
        End If
        If REST_Beobachtung Is Nothing Then REST_Beobachtung = New clsREST_Ornitho_Beobachtung

        '###########################################################
        '# Mapping-Daten erzeugen und füllen
        '###########################################################
        BeobachtungMappingData = New clsBeobachtungMappingData
        With BeobachtungMappingData
          If Application.NetObjects.Functions.IsNegativNachweis(NZ(oRow.Item("ID_Art"), 0)) = True Then
            ' For a negative record, the negative-record species ID is mapped instead of ID_Art.
            .ID_Art = CInt(NZ(oRow.Item("ID_Art_Negativnachweis"), 0))
          Else
            .ID_Art = CInt(NZ(oRow.Item("ID_Art"), 0))
          End If
          .ID_Alter = CInt(NZ(oRow.Item("ID_Alter"), 0))
          .ID_Einheit = CInt(NZ(oRow.Item("ID_Einheit"), 0))
          .ID_Geschlecht = CInt(NZ(oRow.Item("ID_Geschlecht"), 0))
          .ID_Nachweistyp = CInt(NZ(oRow.Item("ID_Nachweistyp"), 0))
          .ID_Qualitaet = CInt(NZ(oRow.Item("ID_Qualitaet"), 0))
          .ID_Reproduktion = CInt(NZ(oRow.Item("ID_Reproduktion"), 0))
          .ID_Verhalten = CInt(NZ(oRow.Item("ID_Verhalten"), 0))
          .ID_GenauigkeitAnzahl = CInt(NZ(oRow.Item("ID_GenauigkeitAnzahl"), 0))
          .ID_GenauigkeitDatum = CInt(NZ(oRow.Item("ID_GenauigkeitDatum"), 0))
          .ID_Toleranz = CInt(NZ(oRow.Item("ID_Toleranz"), 0))
        End With

        '###########################################################
        '# Beobachtung befüllen und zuweisen
        '###########################################################
        With REST_Beobachtung
          .observers_altitude = CInt(NZ(oRow.Item("Hoehe"), 0))
          .observers_comment = CStr(NZ(oRow.Item("Bemerkung"), ""))
          .observers_hidden_comment = ""                                                                                        'Eine leere Bemerkung wird bei PUT gelöscht, bei POST jedoch beibehalten, egal ob leer gesetzt oder nicht gesetz wird (an der Oberfläche mit leer).
          If Application.NetObjects.Functions.IsNegativNachweis(NZ(oRow.Item("ID_Art"), 0)) = True Then
            ' A negative record sends count 0 and the negative-record species. Details are built
            ' only for a count above 0, so a negative record carries none.
            .observers_count = 0
            .species_id = CInt(NZ(oRow.Item("ID_Art_SubSystem_Negativnachweis"), 0))
          Else
            .observers_count = CInt(NZ(oRow.Item("Anzahl_Min"), 0))
            .species_id = CInt(NZ(oRow.Item("ID_Art_SubSystem"), 0))
          End If
          .observers_datum = CDate(NZ(oRow.Item("Datum"), ""))
          .observers_guid = NZ(oRow.Item("GUID_Daten"), "").ToString
          .observers_id = Properties.Observer_ID
          .observers_atlas_code = Mapping.Get_Key_InterfaceValue(1314, BeobachtungMappingData)                                        'Atlas
          .observers_estimation_code = Mapping.Get_Key_InterfaceValue(1315, BeobachtungMappingData)                                   'Schätzung
          .observers_location_accuracy = Mapping.Get_Key_InterfaceValue(1317, BeobachtungMappingData)                                 'Funktion
          .observers_observation_detail = Mapping.Get_Key_InterfaceValue(1312, BeobachtungMappingData)                                'protocol_type (Zeige_Datensatztyp)
          .observers_precision = "precise"
          .observers_xWGS84 = CDbl_DE(NZ(oRow.Item("xWGS84"), 0).ToString.Replace(".", ","))
          .observers_yWGS84 = CDbl_DE(NZ(oRow.Item("yWGS84"), 0).ToString.Replace(".", ","))

          ' An empty estimation mapping falls back to "EXACT_VALUE". The Details_Clear call that
          ' follows removes any details a reused portal observation already had, so only the
          ' details built below remain.
          If .observers_estimation_code = "" Then .observers_estimation_code = "EXACT_VALUE"

          'Beobachtungsdetails löschen (geht bei bestehenden Beobachtungen so einfach oder kaum anders)
          .Details_Clear()
        End With

        '###########################################################
        '# Beobachtungsdetails nur hinzufügen, wenn es keinen Negativnachweis ist
        '###########################################################
        If REST_Beobachtung.observers_count > 0 Then
          ' Three detail sources are applied in order: the mapped sex and age, then the parsed
          ' Details text, then the Anzahl columns from the extra joins. Each later source that
          ' yields at least one detail clears and replaces the earlier ones.
          sText = Mapping.Get_Key_InterfaceValue(1316, BeobachtungMappingData)                                                         'Nachweise_Sex
          sAge = Mapping.Get_Key_InterfaceValue(1311, BeobachtungMappingData)                                                          'Nachweise_Age
          ' Mapping key 1446 is used only when the age mapping is empty and the row has a unit. If
          ' there is still no age, this first source adds nothing.
          If sAge.Trim = "" And NZ(oRow.Item("ID_Einheit"), 0) > 0 Then sAge = Mapping.Get_Key_InterfaceValue(1446, BeobachtungMappingData) ' Stadium (Nothing = geht bei tadarida nicht, 0 = leere Vorauswahl, geht auch nicht)
          If sAge.Trim <> "" Then
            If sText.Trim = "" Then
              'Wird nicht mit geschlechtsbezogenen Zahlen gearbeitet
              If NZ(oRow.Item("AnzahlMaennl"), 0) > 0 Then
                ' Without a mapped sex, the male and female counts become separate M and F
                ' details. For example, AnzahlMaennl 2 and AnzahlWeibl 0 give one detail of 2 M,
                ' and with both at 0 a single U detail uses Anzahl_Min.
                REST_Beobachtung.Details_Add(CInt(NZ(oRow.Item("AnzahlMaennl"), 0)), "M", sAge)
              End If
              If NZ(oRow.Item("AnzahlWeibl"), 0) > 0 Then
                REST_Beobachtung.Details_Add(CInt(NZ(oRow.Item("AnzahlWeibl"), 0)), "F", sAge)
              End If
              If Not NZ(oRow.Item("AnzahlMaennl"), 0) > 0 AndAlso Not NZ(oRow.Item("AnzahlWeibl"), 0) > 0 Then
                REST_Beobachtung.Details_Add(CInt(NZ(oRow.Item("Anzahl_Min"), 0)), "U", sAge)
              End If
            Else
              'Es wird mit geschlechtsbezogenen Zahlen gearbeitet.
              REST_Beobachtung.Details_Add(CInt(NZ(oRow.Item("Anzahl_Min"), 0)), sText, sAge)
            End If
          End If

          '###########################################################
          '# Beobachtungsdetails bearbeiten und hinzufügen
          '###########################################################
          Beobachtung_Details.Clear()
          ' Vertical bars are removed from the Details text, it is split at commas, and each part
          ' is parsed by GetBeobachtungDetail. Parts without a count are dropped, so "2 M, 1 F"
          ' gives two details.
          sText = NZ(oRow.Item("Details"), "").ToString.Trim
          If sText.Trim <> "" Then
            sText = sText.Replace("|", "")
            DetailArray = sText.Split(","c)
            For Each DetailText In DetailArray
              Beobachtung_Detail = GetBeobachtungDetail(DetailText)
              If Not Beobachtung_Detail Is Nothing Then
                Beobachtung_Details.Add(Beobachtung_Detail)
              End If
            Next
          End If
          If Beobachtung_Details.Count > 0 Then
            REST_Beobachtung.Details_Clear()
            For Each Beobachtung_Detail In Beobachtung_Details
              REST_Beobachtung.Details_Add(Beobachtung_Detail)
            Next
          End If


          ' The reused list is cleared again. Each Anzahl column that holds a number becomes a
          ' detail: plain sex columns with an empty age, and combined columns with their age code.
          ' For example, Anzahl_MF_A holding "4" gives count 4, sex MF and age A.
          Beobachtung_Details.Clear()
          For Each sSex In ListSexMBCS
            sText = NZ(oRow.Item("Anzahl_" & sSex.Trim.ToUpper), "").ToString.Trim
            If IsNumber(sText) = True Then
              Beobachtung_Details.Add(New clsREST_Ornitho_Beobachtung_Detail With {.count = CInt(sText), .age = "", .sex_MBCS = sSex})
            End If
          Next

          For Each AgeCode In Age_Codes
            For Each sSex In ListSexMBCS
              sText = NZ(oRow.Item("Anzahl_" & sSex.Trim.ToUpper & "_" & AgeCode.Trim.ToUpper), "").ToString.Trim
              If IsNumber(sText) = True Then
                Beobachtung_Details.Add(New clsREST_Ornitho_Beobachtung_Detail With {.count = CInt(sText), .age = AgeCode, .sex_MBCS = sSex})
              End If
            Next
          Next

          If Beobachtung_Details.Count > 0 Then
            REST_Beobachtung.Details_Clear()
            For Each Beobachtung_Detail In Beobachtung_Details
              REST_Beobachtung.Details_Add(Beobachtung_Detail)
            Next
          End If
        End If

        ' Only rows that passed every check reach this point. The record GUID is kept in
        ' BeobachtungGUIDs across all batches, while Beobachtungen holds only the current batch.
        Beobachtungen.Add(REST_Beobachtung)
        BeobachtungGUIDs.Add(NZ(oRow.Item("GUID_Daten"), "").ToString)
        ' The first of the row's two progress steps.
        _Progress?.PerformStep()

        ' A cancellation requested through the progress form is checked after each accepted row.
        ' The rows collected in this batch are then neither sent nor recorded as exported.
        If WorkState = clsEnums.eExportState.CancelQuestioned Then
          StopExport()
          WorkState = clsEnums.eExportState.NoWork
          RaiseEvent WorkCanceled()
          Return True
        End If
      Next

      '###########################################################
      '# Daten exportieren
      '###########################################################
      If Beobachtungen.Count > 0 Then
        If Not _Progress Is Nothing Then
          _Progress.FooterText = "Phase 2/2: Daten werden nach Ornitho.de übertragen"
          _Progress.IsShowFooterText = True
        End If
        ' The whole batch is sent in one call with the credentials. The progress form is passed
        ' along, and the returned count is added to _NumWorkDone.
        NumDone = REST.SetBeobachtungen(Properties.EMailAdresse, Properties.Password, Beobachtungen, lResults, _Progress)
        _NumWorkDone = _NumWorkDone + NumDone

        ' Log items returned for the batch are added to the skip reasons in ExportErrors.
        If Not lResults Is Nothing Then
          For Each Result In lResults
            ExportErrors.Add(Result)
          Next
        End If
      End If
      If Not _Progress Is Nothing Then
        _Progress.IsShowFooterText = False
      End If
      ' Cleared so that the next batch sends only its own rows.
      Beobachtungen.Clear()

      ' A second cancel check runs after each batch. Batches already sent stay sent, but
      ' AddGUIDsDatenToExport below is not reached.
      If WorkState = clsEnums.eExportState.CancelQuestioned Then
        StopExport()
        WorkState = clsEnums.eExportState.NoWork
        RaiseEvent WorkCanceled()
        Return True
      End If
    Next
#End Region


    '###########################################################
    '# Ende der Funktion 
    '###########################################################
    DisposeDataset(DataSet)

    ' The list holds every row accepted in phase 1. It is filled before each send, independently
    ' of the REST results, and is recorded against _GUID_Export.
    Application.NetObjects.Functions.AddGUIDsDatenToExport(Application, BeobachtungGUIDs, _GUID_Export)

    StopExport()
    WorkState = clsEnums.eExportState.NoWork
    RaiseEvent WorkDone()

    Return DoOK
  End Function
  ''' <summary>
  ''' Parses one detail such as "3 M (X)", where X is an age key. The text is split at spaces and
  ''' parentheses are stripped. A number sets the count, and the last number wins; W, F, WF, FT, M,
  ''' U or MT sets the sex; any other token becomes the age if mapping key 1311 gives it a numeric
  ''' ID_Alter above 0. If it does, the example yields count 3, sex M and age X.
  ''' </summary>
  Private Function GetBeobachtungDetail(sText As String) As clsREST_Ornitho_Beobachtung_Detail
    Dim DetailArray() As String
    Dim DetailValue As String
    Dim intCount As Integer = 0
    Dim sAge As String = ""
    Dim sSex_MBCS As String = ""

    If sText.Trim = "" Then Return Nothing
    DetailArray = sText.Trim.Split(" "c)

    For Each DetailText In DetailArray
      If DetailText.Trim = "" Then Continue For

      DetailText = DetailText.Replace("(", "").Trim
      DetailText = DetailText.Replace(")", "").Trim

      If IsNumber(DetailText.Trim) = True Then
        intCount = CInt(DetailText.Trim)
      Else
        Select Case DetailText.Trim.ToUpper
          Case "W", "F", "WF", "FT"
            sSex_MBCS = DetailText.Trim.ToUpper
            Continue For
          Case "M", "U", "MT"
            sSex_MBCS = DetailText.Trim.ToUpper
            Continue For
          Case Else
            ' A token that does not map to a positive age ID is ignored and leaves any earlier age
            ' in place; a later valid age token overwrites an earlier one.
            DetailValue = Mapping.Get_Value_From_Key_InterfaceValue(1311, DetailText.Trim, "ID_Alter") 'Alter
            If IsNumber(DetailValue.Trim) = True Then
              If CInt(DetailValue.Trim) > 0 Then
                sAge = DetailText.Trim
              Else
                'geht nicht, siehe oben
              End If
            End If
        End Select
      End If

    Next

    ' Without a count there is no detail, and the caller drops the Nothing result. A missing sex
    ' defaults to "U".
    If intCount = 0 Then Return Nothing

    If sSex_MBCS.Trim = "" Then
      sSex_MBCS = "U"
    End If

    Return New clsREST_Ornitho_Beobachtung_Detail With {.count = intCount, .age = sAge, .sex_MBCS = sSex_MBCS}
  End Function
  ''' <summary>
  ''' The confirmation box is modal. On Yes, only the state flag changes and the form closes;
  ''' DoExport sees the flag at its next check after an accepted row or a batch and then raises
  ''' WorkCanceled.
  ''' </summary>
  Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
    If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
      WorkState = clsEnums.eExportState.CancelQuestioned
      _Progress.CloseProgress()
      System.Windows.Forms.Application.DoEvents()
    End If
  End Sub

End Class
