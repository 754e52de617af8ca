' A filter panel for an FFH analysis: it collects a species, a year, a table mode and a place, and
' fills the place list from the database to fit the other choices. LoadData needs Application to
' be set first. It fills the species picker, restores the year and mode saved in the registry, and
' then builds the place list. After that, a change to the species, to Mode, or to a year in a
' listed period rebuilds the place list through ReloadOrte. _IsLoading keeps the year handler idle
' while LoadData restores values.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit

Public Class FFH_Analysis_5

#Region "Members"
    ''' <summary>
    ''' Values 1 and 2 match the item keys in cboTableModus; the extra item 0 stands for no
    ''' selection.
    ''' </summary>
    Enum eTableModus
        Beobachtungen = 1
        Bewertungen = 2
    End Enum

    ''' <summary>
    ''' The setter ignores Nothing, so once a value is set this field can't be cleared through the
    ''' property.
    ''' </summary>
    Private _App As BaseClasses.clsApplication = Nothing
    Private _IsLoading As Boolean = False
    Private _Mode As BaseClasses.clsEnums.eFFHMode = BaseClasses.clsEnums.eFFHMode.FFHMonitoring
#End Region 'Members

#Region "Initialze & Load & Properties"
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Hidden from the designer's property grid and from IntelliSense.
    ''' </summary>
    <System.ComponentModel.Browsable(False), System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Never)>
    Public Overloads Property Application() As BaseClasses.clsApplication
        Set(ByVal Value As BaseClasses.clsApplication)
            If Value Is Nothing Then Exit Property
            _App = Value
        End Set
        Get
            Return _App
        End Get
    End Property

    Public Property Mode As BaseClasses.clsEnums.eFFHMode
        Get
            Return _Mode
        End Get
        Set(value As BaseClasses.clsEnums.eFFHMode)
            _Mode = value
            ' Every assignment rebuilds the place list, even when the mode doesn't change.
            ReloadOrte()
        End Set
    End Property

    ReadOnly Property IsUsePartPlaces As Boolean
        Get
            Return chk_UsePartPlaces.Checked
        End Get
    End Property

    ''' <summary>
    ''' Only a non-numeric value falls back to Beobachtungen; the "keine Auswahl" item comes back as
    ''' 0, which is not a named member.
    ''' </summary>
    ReadOnly Property TableModus As eTableModus
        Get
            If Not clsGlobalFunctions.IsNumber(cboTableModus.Value) Then
                'Default
                Return eTableModus.Beobachtungen
            Else
                Return CInt(cboTableModus.Value)
            End If
        End Get
    End Property

    ''' <summary>
    ''' A non-numeric text box reads as 0. The setter ignores years up to 1752, so assigning 1700
    ''' leaves the box unchanged.
    ''' </summary>
    Property Jahr As Integer
        Get
            If clsGlobalFunctions.IsNumber(txtJahr.Value) Then
                Return txtJahr.Value
            Else
                Return 0
            End If
        End Get
        Set(value As Integer)
            If (value > 1752) Then 'Gregorianischer Kalender
                txtJahr.Value = CStr(value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' 0 means no species; ReloadOrte then leaves the place list empty.
    ''' </summary>
    ReadOnly Property ID_Art As Integer
        Get
            If (IsNumeric(txtArt.Value)) Then Return CInt(txtArt.Value)
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Holds the GUID_Ort column of the selected row, which is bound as the value member in
    ''' ReloadOrte.
    ''' </summary>
    ReadOnly Property GUID_Ort As String
        Get
            Return cboOrt.Value
        End Get
    End Property

    Sub LoadData()

        ' Set first so that assigning Jahr below neither saves the year again nor reloads places.
        _IsLoading = True

        'Art
        CheckCombo(txtArt, CStr(ID_Art))

        'Start-Jahr
        Me.Jahr = Application.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_5_Jahr", CStr(Year(Now)))

        'Table-Modus
        Call Me.cboTableModus.Clear()
        ' Key 0 gives the "keine Auswahl" entry; the stored setting defaults to "0", which selects
        ' it.
        Call Me.cboTableModus.AddItem(0, "- keine Auswahl -")
        Call Me.cboTableModus.AddItem(eTableModus.Beobachtungen, "Beobachtungen")
        Call Me.cboTableModus.AddItem(eTableModus.Bewertungen, "Bewertungen (Jahre)")
        Me.cboTableModus.Value = Application.NetObjects.Registry.Get34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_5_Modus", CStr(0))

        _IsLoading = False

        ' The year handler was held back while loading, so the place list is built here, and only
        ' when a species is chosen.
        If (ID_Art > 0) Then
            txtArt_ValueChanged(txtArt)
        End If

    End Sub

    ''' <summary>
    ''' Only txtArt is handled; any other control passes through with no effect. An empty value is
    ''' turned into "0".
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)

        Dim arrColumns As New List(Of String)
        Dim sDisplayMember As String = ""
        Dim sField As String = ""
        Dim sFilter As String = ""

        If (_App Is Nothing) Then Exit Sub

        'Art
        If (Control Is txtArt) Then
            sDisplayMember = "Art_User_Display"
            If (sValue.Trim = "") Then sValue = "0"

            ' The data table is built on first use, or again when the cached FFH species dataset
            ' is gone; otherwise the existing table is reused.
            If (txtArt.DataTable Is Nothing) Or (Not _App.NetObjects.ComboBoxDatasets.InCache(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten)) Then
                Call arrColumns.Clear()
                Call arrColumns.Add(sDisplayMember)

                'Filter
                sFilter = _App.NetObjects.Functions.GetFFHIDsArtInSQL(Application)
                ' A list such as "12,15" becomes "ID_Art IN (12,15)". An empty list leaves the
                ' filter empty.
                If (sFilter.Trim <> "") Then
                    sFilter = "ID_Art IN (" & sFilter & ")"
                End If

                With txtArt
                    .Type = FilterTextBox.eType.DropDown
                    .OwnerForm = Me.ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True, 0, BaseClasses.clsEnums.eAddInType.Unbekannt, sFilter, ""), sDisplayMember, CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten)), arrColumns)
                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                Call arrColumns.Clear()
                Call arrColumns.Add(sDisplayMember)
                txtArt.VisibleColumns = arrColumns

                Call _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, BaseClasses.clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
            End If
            If (txtArt.DisplayMember <> sDisplayMember) Then txtArt.DisplayMember = sDisplayMember

            With txtArt
                ' The control refreshes before the value is set, so the value can be found among
                ' the current rows.
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If

    End Sub

    Private Sub txtStartJahr_ValueChanged() Handles txtJahr.ValueChanged

        If _IsLoading Then Exit Sub

        'Start-Jahr
        If (clsGlobalFunctions.IsNumber(txtJahr.Value)) Then
            ' The year is saved even when it falls outside the listed periods and the reload below
            ' is skipped.
            Application.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_5_Jahr", txtJahr.Value)
        End If
        ' The area list filters by the period flag of the year, so it is reloaded only for a year of
        ' a listed period; a partly typed year such as "20" names no flag column.
        Dim iPeriode As Integer = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr)
        If iPeriode >= 3 AndAlso iPeriode <= _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year) Then ReloadOrte()

    End Sub

    Private Sub txtArt_ValueChanged(Sender As Object) Handles txtArt.ValueChanged
        ReloadOrte()
    End Sub

    ''' <summary>
    ''' Returns False when no species is chosen, leaving the list empty, and True once the query has
    ''' run.
    ''' </summary>
    Function ReloadOrte()

        Dim builder As Text.StringBuilder = New Text.StringBuilder
        Dim datafunctions As BaseClasses.clsFunctions = New BaseClasses.clsFunctions
        Dim dt As DataSet

        Call cboOrt.Clear()
        If (ID_Art = 0) Then Return False

        builder.Append("SELECT Ortsbezeichnung AS Ortsbezeichnung, GUID_Ort AS GUID_Ort FROM tblGeometrie ")
        builder.Append("WHERE Flag_Deleted=0 AND ")
        ' Mode picks the place type: management planning sites in FFHManagement, monitoring study
        ' areas in every other mode.
        Select Case Mode
            Case BaseClasses.clsEnums.eFFHMode.FFHManagement
                ' With ID_Art 42 this appends "ID_Art_FFH_BfN=42" before the place-type subquery.
                builder.Append("ID_Art_FFH_BfN=" & ID_Art & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & BaseClasses.clsEnums.eOrtstypen.FFH_Managementplanung & ")")
            Case Else
                builder.Append("ID_Art_FFH_BfN=" & ID_Art & " AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=" & BaseClasses.clsEnums.eOrtstypen.FFH_Monitoring_Untersuchungsgebiet & ")")
        End Select

        ' The year narrows places to those whose period flag column equals 1; a non-numeric year
        ' adds no year condition.
        If clsGlobalFunctions.IsNumber(txtJahr.Value) Then
            builder.Append(" AND " & Application.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(CInt(txtJahr.Value)) & "=1")
        End If

        builder.Append(" ORDER BY Ortsbezeichnung")
        dt = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, builder.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
        cboOrt.SetDataSource(dt.Tables(0), "GUID_Ort", "Ortsbezeichnung")

        'Ersten Wert wählen.
        If dt.Tables(0).Rows.Count > 0 Then
            ' The first row is selected, which is the first place by name because of the ORDER BY.
            cboOrt.Value = dt.Tables(0).Rows(0)("GUID_Ort").ToString
        End If

        Return True

    End Function

    ''' <summary>
    ''' Stores each change so that LoadData can restore the mode the next time.
    ''' </summary>
    Private Sub cboTableModus_ValueChanged() Handles cboTableModus.ValueChanged
        Application.NetObjects.Registry.Save34uAppSetting(_App.Version.AppTitle, "FFH_Analysis_5_Modus", cboTableModus.Value)
    End Sub
#End Region 'Initialze & Load & Properties

End Class
