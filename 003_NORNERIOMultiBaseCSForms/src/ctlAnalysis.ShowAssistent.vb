Imports NORNERIO.MultiBaseCS.Interfaces.clsCheck_MBCS
Imports Syncfusion.Grouping
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsGroupList
Imports DevExpress.XtraBars.Ribbon
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Grid.Grouping
Imports NORNERIO.MultiBaseCS.Interfaces.FileSystem
Imports Syncfusion.Pdf
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.Standard.PDF
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Assistents.DevEx

Partial Public Class ctlAnalysis
  Inherits System.Windows.Forms.UserControl

#Region "Variables"

#End Region


  ''' <summary>
  ''' Returns True when the wizard closes with OK or the type needs no wizard. Returns False on
  ''' cancel, and the stored options then stay unchanged.
  ''' </summary>
  Public Function ShowAssistent(ByVal oAnalysisType As eAnalysisType) As Boolean
    Dim IsVisibleChart As Boolean = False

    ' Chart draw mode is offered only when AppType is above 200, a current AnalysisType is set,
    ' and it equals the requested type, so a series can be added to a chart of the same analysis.
    IsVisibleChart = _App.Version.AppType > 200
    If IsVisibleChart Then
      If AnalysisType = eAnalysisType.Nicht_Festgelegt Then IsVisibleChart = False
    End If
    If IsVisibleChart Then
      If Not AnalysisType = oAnalysisType Then IsVisibleChart = False
    End If

    Select Case oAnalysisType
      ' Jahresverteilung and Tageszeitverteilung open the same wizard as Phaenologie, with Type
      ' set to Phaenologie.
      Case eAnalysisType.Phaenogramm_Monat, eAnalysisType.Phaenogramm_Dekade, eAnalysisType.Phaenogramm_Pentade, eAnalysisType.Funde_pro_Jahr
        Dim Frm As New frmAssiAnalysis(_App)
        With Frm
          .IsVisibleChartDrawMode = IsVisibleChart
          .Type = eAnalysisType.Phaenogramm_Monat
          If .ShowDialog() = DialogResult.OK Then
            _DataSourceMode = .DataSourceModus
            _IsAddSerieToChart = .IsAddSerieToChart
            Return True
          End If
          Return False
        End With

      Case eAnalysisType.SPABrutbestandszahlen
        Dim FrmSPA As New frmAssiAnalysisSPA(_App)
        With FrmSPA
          If .ShowDialog() = DialogResult.OK Then
            _SPAIDsArten = .IDsArten
            _GUIDs = .GUIDsOrte
            _SPAAuswertung_Modus = .Auswertung_Modus
            _SPAGUID_Herkunft = .GUID_Herkunft
            Return True
          End If
          Return False
        End With

      ' set aside: no eAnalysisType.Beobachterliste in this version
'      Case eAnalysisType.Beobachterliste
'        Dim Frm As New frmAssiAnalysis(_App)
'        With Frm
'          .IsVisibleChartDrawMode = False
'          .Type = eAnalysisType.Beobachterliste
'          If .ShowDialog() = DialogResult.OK Then
'            _DataSourceMode = .DataSourceModus
'            Return True
'          End If
'          Return False
'        End With
'
      Case eAnalysisType.Orogramm
        Dim Frm As New frmAssiAnalysis(_App)
        With Frm
          .IsVisibleChartDrawMode = IsVisibleChart
          .Type = eAnalysisType.Orogramm
          If .ShowDialog() = DialogResult.OK Then
            _DataSourceMode = .DataSourceModus
            _IsAddSerieToChart = .IsAddSerieToChart
            _MaxHeight = .MaxHeight
            _MinHeight = .MinHeight
            _StepHeight = .StepHeight
            _HeightShowHeigher = .HeightShowHeigher
            _HeightShowLower = .HeightShowLower
            _HeightShowNoValue = .HeightShowNoValue
            Return True
          End If
          Return False
        End With

      ' set aside: no eAnalysisType.Bestandsentwicklung in this version
'      Case eAnalysisType.Bestandsentwicklung
'        Dim Frm As New frmAssiAnalysis(_App)
'        With Frm
'          .IsVisibleChartDrawMode = IsVisibleChart
'          .Type = eAnalysisType.Bestandsentwicklung
'          If .ShowDialog() = DialogResult.OK Then
'            _DataSourceMode = .DataSourceModus
'            _IsAddSerieToChart = .IsAddSerieToChart
'            Return True
'          End If
'          Return False
'        End With
'
      ' set aside: no eAnalysisType.Nachweisentwicklung in this version
'      Case eAnalysisType.Nachweisentwicklung
'        Dim Frm As New frmAssiAnalysis(_App)
'        With Frm
'          .IsVisibleChartDrawMode = IsVisibleChart
'          .Type = eAnalysisType.Nachweisentwicklung
'          If .ShowDialog() = DialogResult.OK Then
'            _DataSourceMode = .DataSourceModus
'            _IsAddSerieToChart = .IsAddSerieToChart
'            Return True
'          End If
'          Return False
'        End With
'
      ' set aside: no eAnalysisType.Artenzahlentwicklung in this version
'      Case eAnalysisType.Artenzahlentwicklung
'        Dim Frm As New frmAssiAnalysis(_App)
'        With Frm
'          .IsVisibleChartDrawMode = IsVisibleChart
'          .Type = eAnalysisType.Artenzahlentwicklung
'          If .ShowDialog() = DialogResult.OK Then
'            _DataSourceMode = .DataSourceModus
'            _IsAddSerieToChart = .IsAddSerieToChart
'            Return True
'          End If
'          Return False
'        End With
'
      ' set aside: no eAnalysisType.Artenliste in this version
'      Case eAnalysisType.Artenliste
'        Dim Frm As New frmAssiAnalysis(_App)
'        With Frm
'          .IsVisibleChartDrawMode = False
'          .Type = eAnalysisType.Artenliste
'          If .ShowDialog() = DialogResult.OK Then
'            _DataSourceMode = .DataSourceModus
'            Return True
'          End If
'          Return False
'        End With
'
      Case eAnalysisType.Rasterfrequenz
        Dim Frm As New frmAssiAnalysis(_App)
        With Frm
          .IsVisibleChartDrawMode = False
          .Type = eAnalysisType.Rasterfrequenz
          If .ShowDialog() = DialogResult.OK Then
            _DataSourceMode = .DataSourceModus
            _Bundesland = .Bundesland
            _Rasterfrequenz_IntersectsMode = .RasterfrequenzIntersectsMode
            _ID_ArtenTyp = .ID_ArtenTyp
            _JoinSynonyme = .JoinSynonymeRasterfrequenz
            _StartZeitraum1 = .StartZeitraum1
            _StartZeitraum2 = .StartZeitraum2
            _StartZeitraum3 = .StartZeitraum3
            _StartZeitraum4 = .StartZeitraum4
            Return True
          End If
          Return False
        End With

      Case eAnalysisType.Gebietsliste
        Dim Frm As New frmAssiAnalysis(_App)
        With Frm
          .IsVisibleChartDrawMode = False
          .Type = eAnalysisType.Gebietsliste
          If .ShowDialog() = DialogResult.OK Then
            _DataSourceMode = .DataSourceModus
            _Gebietsliste_ShapeAttributeFields = .Gebietsliste_ShapeAttributeFields
            _Gebietsliste_ShapeElementsFieldName = .Gebietsliste_ShapeElementsFieldName
            _Gebietsliste_ShapeElementsFieldValues = .Gebietsliste_ShapeElementsFieldValues
            _Gebietsliste_ShapeFilePath = .Gebietsliste_ShapeFilePath
            _Gebietsliste_ShapeFile_EPSG = .Gebietsliste_ShapeFile_EPSG
            Return True
          End If
          Return False
        End With

      Case eAnalysisType.BiberRevierliste
        Dim FrmBiber As New frmAssiAnalysisBiber(_App)
        With FrmBiber
          .Type = eAnalysisType.BiberRevierliste
          If .ShowDialog() = DialogResult.OK Then
            _Biber_Jahr = .Jahr
            _Biber_ShapeFilePath = .ShapeFile
            _Biber_ShapeField = .ShapeField
            _Biber_ExtendedList = .IsExtendedList
            _Biber_UsePreYears = .IsUsePreYears
            Return True
          End If
          Return False
        End With

      ' set aside: no eAnalysisType.BiberJahresbericht in this version
'      Case eAnalysisType.BiberJahresbericht
'        Dim FrmBiber As New frmAssiAnalysisBiber(_App)
'        With FrmBiber
'          .Type = eAnalysisType.BiberJahresbericht
'          If .ShowDialog() = DialogResult.OK Then
'            _Biber_Jahr = .Jahr
'            Return True
'          End If
'          Return False
'        End With
'
      Case eAnalysisType.GruppierteArtenliste
        Dim Frm As New frmAssiAnalysis(_App)
        With Frm
          .Type = eAnalysisType.GruppierteArtenliste
          .IsVisibleChartDrawMode = False
          If .ShowDialog() = DialogResult.OK Then
            _DataSourceMode = .DataSourceModus
            _JoinSynonyme = .JoinSynonymeGroupList
            _GroupListFields.Artengruppe = .ShowArtengruppe
            _GroupListFields.Autor = .ShowAutor
            _GroupListFields.Family = .ShowFamily
            _GroupListFields.SystemCode = .ShowSystemCode
            _GroupListFields.Beobachter = .ShowBeobachter
            _GroupListFields.Herkunft = .ShowHerkunft
            _GroupListFields.LetzterFund = .ShowLetzterFund
            _GroupListFields.Nachweisjahre = .ShowNachweisjahre
            _GroupListFields.Nachweisdaten = .ShowNachweisdaten
            _GroupListFields.Reproduktion = .ShowReproduktion
            _GroupListFields.Quartiertyp = .ShowQuartiertyp
            _GroupListFields.Schutzstatus = .ShowSchutzstatus
            _GroupListFields.SysCode = .ShowSysCode
            _GroupListFields.Euring = .ShowEuring
            _GroupListFields.Pullus = .ShowPullus
            Return True
          End If
          Return False
        End With

      ' Both raster list types share one wizard configured as Rasterliste.
      Case eAnalysisType.RangeListe, eAnalysisType.RangeListeJahr
        Dim Frm As New frmAssiAnalysis(_App)
        With Frm
          .Type = eAnalysisType.RangeListe
          .IsVisibleChartDrawMode = False
          If .ShowDialog() = DialogResult.OK Then
            _DataSourceMode = .DataSourceModus
            _JoinSynonyme = .JoinSynonymeRasterliste
            _RangeList_Raster = .RasterTyp_Raster
            _RangeList_RasterGenauigkeit = .RasterGenauigkeit_Raster
            _RangeList_Bundesland = .Bundesland_Raster
            Return True
          End If
          Return False
        End With

      Case eAnalysisType.WolfNachweisarten
        Dim FrmWolf As New frmAssiAnalysisWolf(_App)
        With FrmWolf
          .Type = eAnalysisType.WolfNachweisarten
          If .ShowDialog() = DialogResult.OK Then
            _DataSourceMode = .DataSourceModus
            ' Wolf filters are cleared before the checked ones are applied, so a filter switched
            ' off in this run does not keep its value from an earlier run. Nothing and 0 mark an
            ' unset filter.
            _Wolf_DatumStart = Nothing
            _Wolf_DatumEnde = Nothing
            _Wolf_Wolfsjahr = 0
            _Wolf_IDs_Territorium = Nothing
            If .Filter_Datum Then
              _Wolf_DatumStart = .Datum_Von
              _Wolf_DatumEnde = .Datum_Bis
            End If
            If .Filter_Wolfsjahr Then _Wolf_Wolfsjahr = .Wolfsjahr
            If .Filter_Territorium Then _Wolf_IDs_Territorium = .IDs_Territorium
            Return True
          End If
          Return False
        End With

      ' set aside: no eAnalysisType.WolfTerritorien in this version
'      Case eAnalysisType.WolfTerritorien
'        Dim FrmWolf As New frmAssiAnalysisWolf(_App)
'        With FrmWolf
'          .Type = eAnalysisType.WolfTerritorien
'          If .ShowDialog() = DialogResult.OK Then
'            _DataSourceMode = .DataSourceModus
'            _Wolf_DatumStart = Nothing
'            _Wolf_DatumEnde = Nothing
'            _Wolf_Wolfsjahr = 0
'            _Wolf_IDs_Territorium = Nothing
'            If .Filter_Datum Then
'              _Wolf_DatumStart = .Datum_Von
'              _Wolf_DatumEnde = .Datum_Bis
'            End If
'            If .Filter_Wolfsjahr Then _Wolf_Wolfsjahr = .Wolfsjahr
'            If .Filter_Territorium Then _Wolf_IDs_Territorium = .IDs_Territorium
'            Return True
'          End If
'          Return False
'        End With
'
      ' set aside: no eAnalysisType.WolfTotfunde in this version
'      Case eAnalysisType.WolfTotfunde
'        Dim FrmWolf As New frmAssiAnalysisWolf(_App)
'        With FrmWolf
'          .Type = eAnalysisType.WolfTotfunde
'          If .ShowDialog() = DialogResult.OK Then
'            _DataSourceMode = .DataSourceModus
'            _Wolf_DatumStart = Nothing
'            _Wolf_DatumEnde = Nothing
'            _Wolf_Wolfsjahr = 0
'            _Wolf_IDs_Territorium = Nothing
'            If .Filter_Datum Then
'              _Wolf_DatumStart = .Datum_Von
'              _Wolf_DatumEnde = .Datum_Bis
'            End If
'            If .Filter_Wolfsjahr Then _Wolf_Wolfsjahr = .Wolfsjahr
'            If .Filter_Territorium Then _Wolf_IDs_Territorium = .IDs_Territorium
'            Return True
'          End If
'          Return False
'        End With
'
      ' set aside: no eAnalysisType.Fundortliste in this version
'      Case eAnalysisType.Fundortliste
'        Dim Frm As New frmAssiAnalysis(_App)
'        With Frm
'          .IsVisibleChartDrawMode = False
'          .Type = eAnalysisType.Fundortliste
'          If .ShowDialog() = DialogResult.OK Then
'            _DataSourceMode = .DataSourceModus
'            Return True
'          End If
'          Return False
'        End With
'
      Case Else
        ' Types without a wizard proceed at once, and no stored option is changed.
        Return True
    End Select
  End Function

  ''' <summary>
  ''' Writes one row into tblKorrekturElemente for each grid record whose KeyFieldName is GUID_Daten
  ''' or GUID_Ort. New rows start with ID_Status 0, the current owner and an empty Bemerkung.
  ''' </summary>
  Public Sub CheckData_CreateKorrekturItems(ByVal IsJoinItems As Boolean)

    Dim KeyFieldName As String
    Dim ds As DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    ' This local shadows the Now function, so the timestamp below must be read through
    ' DateAndTime.Now. It is taken once, so every row of one call gets the same Date_Create,
    ' Date_Changed and Date_Insert value.
    Dim Now As DateTime

#Region "Daten direkt hier in DB einfügen..."
    Now = DateAndTime.Now

    'Eigenes Table-Obeject zur GridTable erzeugen...
    ds = Application.Database.GetDataset("SELECT * FROM tblKorrekturElemente WHERE 1=0")
    dt = ds.Tables(0)
    For Each Rec As Record In CType(Me.GridGroupingControl.Table, Syncfusion.Grouping.Table).Records
      dr = dt.NewRow
      With dr
        'Neue ID (Guid) automatisch erzegen lassen
        .Item("GUID_KorrekturElement") = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_DataTable(System.Guid.NewGuid.ToString, Application.Database.DBMS)
        ' The key name is trimmed and lower-cased before matching, so case and surrounding blanks
        ' in the grid value do not matter. A null value becomes an empty string and falls to Case
        ' Else.
        KeyFieldName = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Rec.GetValue("KeyFieldName"), "").ToString.Trim.ToLower
        Select Case KeyFieldName
          Case "GUID_Daten".ToLower
            .Item("GUID_Daten") = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_DataTable(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Rec.GetValue("KeyValue"), "").ToString, Application.Database.DBMS)
          Case "GUID_Ort".ToLower
            .Item("GUID_Ort") = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_DataTable(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Rec.GetValue("KeyValue"), "").ToString, Application.Database.DBMS)
          Case Else
            ' Records keyed on any other field are skipped; the row from NewRow was never added to
            ' dt, so nothing is written for them.
            Continue For
        End Select
        .Item("ID_Status") = 0
        ' KorrekturInfo takes the record's own KorrekturInfo first, else ErrorMsg with
        ' "(field=value)" when both parts are non-empty, else ErrorMsg alone. Example: ErrorMsg
        ' "Wert ungültig", ErrorFieldName "Jahr", ErrorFieldValue "1850" gives "Wert ungültig
        ' (Jahr=1850)".
        If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Rec.GetValue("KorrekturInfo"), "").ToString.Trim <> "" Then
          .Item("KorrekturInfo") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Rec.GetValue("KorrekturInfo"), "").ToString.Trim
        Else
          If NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Rec.GetValue("ErrorFieldName"), "").ToString.Trim <> "" AndAlso
             NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Rec.GetValue("ErrorFieldValue"), "").ToString.Trim <> "" Then
            .Item("KorrekturInfo") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Rec.GetValue("ErrorMsg"), "").ToString.Trim & " (" &
                                     NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Rec.GetValue("ErrorFieldName"), "").ToString.Trim & "=" &
                                     NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Rec.GetValue("ErrorFieldValue"), "").ToString.Trim & ")"
          Else
            .Item("KorrekturInfo") = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Rec.GetValue("ErrorMsg"), "").ToString.Trim
          End If
        End If
        .Item("Date_Create") = Now
        .Item("Date_Changed") = Now
        .Item("Date_Insert") = Now
        .Item("ID_Owner") = Application.ID_Owner
        .Item("Bemerkung") = ""
      End With
      dt.Rows.Add(dr)
    Next
    ' Only the SQL Server branch passes the open transaction. A DBMS value other than these three
    ' writes nothing.
    Select Case Application.Database.DBMS
      Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
        Application.NetObjects.Access.OracleBulkInsert(Application.Database.OLEDBConnection, "tblKorrekturElemente", dt, Application.Database.CommandTimeOut, Nothing, 0, True)
      Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
        Application.NetObjects.Access.PostgreSQLBulkInsert(Application.Database.OLEDBConnection, "tblKorrekturElemente", dt, True)
      Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
        Application.NetObjects.Access.SQLBulkInsert(Application.Database.OLEDBConnection, "tblKorrekturElemente", dt, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, 0, True)
    End Select
#End Region

  End Sub

  Public Sub CheckData_DeleteKorrekturItems()

    Me.Application.NetObjects.Access.DeleteRows(Application.Database.OLEDBConnection, "tblKorrekturElemente", "", 1000, 0, Nothing, Nothing, False, True, False)

  End Sub

  ''' <summary>
  ''' Builds the check report from the current check data and error tables and opens it in a PDF
  ''' viewer. If no document is produced, a message is shown and no viewer opens.
  ''' </summary>
  Public Sub CheckData_ShowReport(ByVal IsShowDetails As Boolean)
    Dim PDF As Syncfusion.Pdf.PdfDocument
    Dim mCheck As NORNERIO.MultiBaseCS.Interfaces.clsCheck_DataPDF
    Dim Frm As Standard.Components.Forms.DevEx.frmShowPDF

    Cursor.Current = Cursors.WaitCursor
    mCheck = New clsCheck_DataPDF(Me.Application)
    With mCheck
      .CheckData = Me.CheckData
      .ErrorsTable = Me.ErrorsTable
      .ErrorsTableJoined = Me.ErrorsTableJoined
      .IsShowJoinedData = Me.IsShowJoinedData
      .IsShowDetails = IsShowDetails
      PDF = .GetPDFDocument
    End With
    ' The wait cursor is reset on this exit path as well.
    If PDF Is Nothing Then
      Cursor.Current = Cursors.Default
      MessageBox.Show("Der Prüfbericht konnte nicht erstellt werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If

    Frm = New Standard.Components.Forms.DevEx.frmShowPDF(_App.Version.AppTitle)
    With Frm
      .Text = _App.Version.AppTitle
      .Icon = _App.NetObjects.RessourcenFiles.GetIcon(NORNERIO.Standard.RessourcenFiles.eIcons16.iText)
      .ShowIcon = True
      ' The viewer is shown modeless before the document is loaded, so this method returns while
      ' the viewer stays open.
      .Show()
      .LoadDocument(PDF)
      Cursor.Current = Cursors.Default
    End With
    Cursor.Current = Cursors.Default
  End Sub


End Class
