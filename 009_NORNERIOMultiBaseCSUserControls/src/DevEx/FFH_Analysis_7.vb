' Collects the settings for an FFH analysis: a species filter, a start and an end reporting
' period, a coordinate reference system chosen by EPSG code, and three output options. LoadData
' fills both period combos from the application's period functions, restores every setting from
' stored per-application values and prepares the species drop-down through CheckCombo. The
' Application property must be set first, because LoadData uses _App without checking it. While
' LoadData runs, _IsLoading silences the change handlers; otherwise they store each edit and keep
' the start period no later than the end period.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.ComponentModel
Imports NORNERIO.Standard.GIS

Namespace DevEx
Public Class FFH_Analysis_7
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Assigned only through Application, which ignores Nothing, so once it is set it cannot be
    ''' cleared.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' True only inside LoadData, so that restored values are not written back or re-clamped by the
    ''' handlers.
    ''' </summary>
    Private _IsLoading As Boolean = False

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

#Region "Eigenschaften"
    <Browsable(False)>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Shadows Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set
            If Value Is Nothing Then Exit Property
            _App = Value
        End Set
    End Property
    Public Property Jahr As Integer
        Get
            ' Combo values are period end years added by LoadData; a non-numeric or empty
            ' selection yields 0.
            If IsNumber(cboJahr.Value) Then Return cboJahr.Value
            Return 0
        End Get
        Set(value As Integer)
            ' Years of 1752 or below are ignored and leave the current selection unchanged.
            If value > 1752 Then cboJahr.Value = CStr(value)
        End Set
    End Property
    Public ReadOnly Property JahrBis As Integer
        Get
            Dim iJahr As Integer = 0
            If IsNumber(cboJahrBis.Value) Then iJahr = cboJahrBis.Value
            ' An empty or earlier end selection falls back to the start year, so the result is
            ' never below Jahr; for example, start 2018 with no end gives 2018.
            Return Math.Max(iJahr, Me.Jahr)
        End Get
    End Property
    ''' <summary>
    ''' Gibt die gewählte Option von "Anzahlwerte für Einheiten ausgeben" zurück
    ''' </summary>
    Public ReadOnly Property IsUseAnzahl As Boolean
        Get
            Return chk_UseAnzahl.Checked
        End Get
    End Property
    ''' <summary>
    ''' Gibt die gewählte Option von "Zusatzinfos für Teilgebiete ausgeben" zurück
    ''' </summary>
    Public ReadOnly Property IsUseTGInfos As Boolean
        Get
            Return chk_UseTGInfos.Checked
        End Get
    End Property
    ''' <summary>
    ''' Gibt die gewählte Option von "Bewertungen für U-Gebiete ausgeben" zurück
    ''' </summary>
    Public ReadOnly Property IsUseUGBewertungen As Boolean
        Get
            Return chk_UseUGBewertungen.Checked
        End Get
    End Property

    Public Property EPSG As Integer
        Get
            If IsNumber(cboEPSG.EPSG) Then Return cboEPSG.EPSG
            Return 0
        End Get
        Set(value As Integer)
            cboEPSG.EPSG = value
        End Set
    End Property
    Public ReadOnly Property ID_Art As Integer
        Get
            ' Yields 0 while no numeric species ID is selected.
            If IsNumber(txtArt.Value) Then Return CInt(txtArt.Value)
            Return 0
        End Get
    End Property
#End Region

#Region "Initialisierung und Laden der Daten"
    Public Shadows Sub LoadData()
        Dim iCB As Integer
        Dim iYear As Integer
        Dim iYearEnd As Integer
        Dim iPeriods As Integer
        Dim iJahr As Integer
        Dim iJahrAkt As Integer = 0
        _IsLoading = True

        ' Passes the currently selected ID so that a reload keeps the chosen species; on first
        ' load this is "0".
        CheckCombo(txtArt, CStr(ID_Art))
        'Füllen der ComboBox mit möglichen Berichtszeiträumen
        iPeriods = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        ' Items start at period 3 and run up to the number returned for the current year; if that
        ' number is below 3, no items are added.
        For iCB = 3 To iPeriods
            iYear = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(iCB)
            iYearEnd = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(iCB)
            ' The stored value is the end year, and the caption shifts both years by one; for
            ' example, start 2012 and end 2017 is stored as 2017 and shown as "2013 - 2018". Both
            ' combos get identical items, so their values compare directly.
            cboJahr.AddItem(iYearEnd, (iYear + 1) & " - " & (iYearEnd + 1), "", Nothing)
            cboJahrBis.AddItem(iYearEnd, (iYear + 1) & " - " & (iYearEnd + 1), "", Nothing)
            'Wenn es der aktuelle Berichtszeitraum ist
            If iYear <= Year(Now) And iYearEnd >= Year(Now) Then
                ' iJahrAkt stays 0 if no period spans the current year.
                iJahrAkt = iYearEnd
            End If
        Next iCB
        ' The start defaults to the end year of the current period, and the end defaults to the
        ' start just restored.
        iJahr = CInt(_App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_7_Jahr", CStr(iJahrAkt)))
        cboJahr.Value = CStr(iJahr)
        cboJahrBis.Value = _App.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_7_JahrBis", CStr(iJahr))
        cboEPSG.EPSG = _App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_7_EPSG", CStr(31467))
        ' The handler stores "1" or "0"; VB's string-to-Boolean conversion turns these, or the
        ' "True" default, into the check state.
        chk_UseAnzahl.Checked = _App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_7_UseAnzahl", CStr(True))
        chk_UseTGInfos.Checked = _App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_7_UseTGInfos", CStr(True))
        chk_UseUGBewertungen.Checked = _App.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_7_UseUGBewertungen", CStr(True))
        _IsLoading = False
    End Sub

    ''' <summary>
    ''' Acts only on txtArt and does nothing until _App is set.
    ''' </summary>
    Private Sub CheckCombo(Control As Object, sValue As String)
        Dim mFields As New List(Of String)
        Dim sDisplay As String = ""
        Dim sSQL As String = ""

        If _App Is Nothing Then Exit Sub

        If Control Is txtArt Then
            sDisplay = "Art_User_Display"
            If sValue.Trim = "" Then sValue = "0"

            ' A new table is built when the box has none or the species dataset is not cached;
            ' otherwise the existing table is reused with its columns narrowed and its values
            ' cleared.
            If txtArt.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHArten) Then
                mFields.Clear()
                mFields.Add(sDisplay)
                'Arten einschränken
                sSQL = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Application)
                ' An empty restriction leaves the species list unfiltered.
                If sSQL.Trim <> "" Then
                    sSQL = "ID_Art IN (" & sSQL & ")"
                End If
                With txtArt
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHArten, , , , sSQL), sDisplay, _App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArten), mFields)
                End With
            Else
                'Sichtbare Tabellenspalten auf die Angegebener Spalte reduzieren
                mFields.Clear()
                mFields.Add(sDisplay)
                txtArt.VisibleColumns = mFields
                'Leeren Datensatz hinzufügen und aktuell geöffneten Datensatz löschen
                With txtArt
                    _App.NetObjects.ComboBoxDatasets.ClearValues(.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
                End With
            End If

            If CStr(txtArt.DisplayMember) <> sDisplay Then txtArt.DisplayMember = sDisplay
            With txtArt
                ' The refresh runs before Value is assigned, so the value is looked up in current
                ' data.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub
#End Region

    Private Sub cboJahr_ValueChanged(Sender As Object) Handles cboJahr.ValueChanged
        If _IsLoading Then Exit Sub

        If IsNumber(cboJahr.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_7_Jahr", cboJahr.Value)
            ' The end follows the start when it is empty or earlier; for example, start 2023 and
            ' end 2017 sets the end to 2023. That assignment fires cboJahrBis_ValueChanged, which
            ' stores it and finds nothing to clamp, so the handlers do not loop.
            If Not IsNumber(cboJahrBis.Value) OrElse CInt(cboJahrBis.Value) < CInt(cboJahr.Value) Then
                cboJahrBis.Value = cboJahr.Value
            End If
        End If
    End Sub

    Private Sub cboJahrBis_ValueChanged(Sender As Object) Handles cboJahrBis.ValueChanged
        If _IsLoading Then Exit Sub

        If IsNumber(cboJahrBis.Value) Then
            _App.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_7_JahrBis", cboJahrBis.Value)
            ' Mirror of the start handler: an end earlier than the start pulls the start back to
            ' it.
            If IsNumber(cboJahr.Value) AndAlso CInt(cboJahr.Value) > CInt(cboJahrBis.Value) Then
                cboJahr.Value = cboJahrBis.Value
            End If
        End If
    End Sub
    Private Sub chk_UsePartPlaces_CheckedChanged(sender As Object, e As EventArgs) Handles chk_UseAnzahl.CheckedChanged, chk_UseTGInfos.CheckedChanged, chk_UseUGBewertungen.CheckedChanged
        If _IsLoading Then Exit Sub

        ' A change to any one of the three boxes stores all three, as "1" or "0".
        _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_7_UseAnzahl", CStr(IIf(chk_UseAnzahl.Checked, "1", "0")))
        _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_7_UseTGInfos", CStr(IIf(chk_UseTGInfos.Checked, "1", "0")))
        _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_7_UseUGBewertungen", CStr(IIf(chk_UseUGBewertungen.Checked, "1", "0")))
    End Sub

    Private Sub cboEPSG_EPSGChanged(sender As Object, NewEPSG As Integer) Handles cboEPSG.EPSGChanged
        If _IsLoading Then Exit Sub

        ' Codes of zero or below are not stored.
        If NewEPSG > 0 AndAlso Application IsNot Nothing Then
            _App.NetObjects.Registry.Save34uAppSetting(Application.Version.AppTitle, "FFH_Analysis_7_EPSG", CStr(NewEPSG))
        End If
    End Sub
End Class
End Namespace
