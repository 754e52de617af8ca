' Shows licence details of an application object as a read-only two-column grid (description and
' value) inside a user control. Assigning the application through the property, which the
' constructor also does, calls RefreshData. RefreshData may first validate or resynchronise the
' licence database, then has the application apply its licence data and rebinds the grid to a
' freshly built table from GetDataTable. The refresh button runs the same path with a forced
' resync, and the visibility handler only clears the row selection.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports System.ComponentModel
Imports NORNERIO.Standard.Components

Public Class ctlLicense

#Region "Declarations"

    ''' <summary>
    ''' Application whose licence state is displayed. Nothing until assigned. RefreshData exits
    ''' early while it is Nothing, and GetDataTable relies on that check because it dereferences it
    ''' without testing.
    ''' </summary>
    Private _App As clsApplication = Nothing

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Assigning a value reloads the grid without resync. Assigning Nothing leaves the grid showing
    ''' whatever it last held.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value

            Me.RefreshData(False)
        End Set
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' InitializeComponent must run before the property assignment, because the setter calls
    ''' RefreshData, which configures DataGridView and so needs the designer-created grid to exist.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        Me.Application = Application
    End Sub

#End Region

#Region "Public methods"

    ''' <summary>
    ''' ResyncData True pushes local licence data to the server and pulls it back before checking.
    ''' False only re-pulls when the local check fails. Database exceptions are not caught here and
    ''' reach the caller.
    ''' </summary>
    Public Sub RefreshData(ByVal ResyncData As Boolean)
        If _App Is Nothing Then Exit Sub

        ' The database work runs only for the server app type with a non-blank license connection
        ' string, an already checked connection and a GUID_License that IsGUID accepts. Otherwise
        ' the code goes straight to SetDataFromLicense and the grid rebuild.
        If _App.Version.AppType = eAppType.Server AndAlso _
            _App.License_DataBase.ConnectionString.Trim() <> "" AndAlso _
            _App.License_DataBase.ConnectionChecked = True AndAlso _
            IsGUID(_App.License_DataBase.GUID_License) = True Then
            'Timeout oder andere DBException kann von oben aufgefangen werden

            _App.License_DataBase.SetProxyProperties(_App.Proxy.Proxy)

            ' Import must precede the update so the server holds the local GUID's data before it
            ' is read back.
            If ResyncData = True Then
                _App.License_DataBase.ImportLicenseDataToServer(_App.License_DataBase.GUID_License)
                _App.License_DataBase.UpdateLicenseDataFromServer()
            End If
            ' On a failed check the data is fetched from the server once and checked again. The
            ' result of that second check is not used, so a still-invalid licence reaches the
            ' table through LastLicenseCheckError instead.
            If _App.License_DataBase.CheckLicenseData = False Then
                _App.License_DataBase.UpdateLicenseDataFromServer()
                _App.License_DataBase.CheckLicenseData()
            End If
        End If

        ' Lets the application derive its state from the licence before GetDataTable reads values
        ' such as rights and owner ID.
        _App.SetDataFromLicense()

        '### Table mit Datenquelle aufbauen und in DataGridView laden
        Dim dtResult As DataTable = GetDataTable()

        ' DataGrid aufbauen
        With Me.DataGridView
            ' Existing columns are dropped so rebinding regenerates exactly the two columns of the
            ' new table.
            .Columns.Clear()
            ' Fill mode makes the FillWeight values below share the full width. 55 and 45 give
            ' roughly a 55/45 split between description and value.
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .ReadOnly = True
            .AllowDrop = False
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            .RowHeadersVisible = False
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCellsExceptHeader)
            .ScrollBars = ScrollBars.Vertical

            .GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundCustom1


            '### Daten aktualisieren und in Grid laden
            .DataSource = dtResult

            ' These column lookups depend on columns generated from the bound table, so the names
            ' must match those created in GetDataTable.
            .Columns("Beschreibung").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Wert").SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns("Beschreibung").FillWeight = 55
            .Columns("Wert").FillWeight = 45

            .Visible = True
            ' Binding selects the first row by default. It is deselected so no line looks
            ' highlighted. The count guard covers an empty table, as for unlisted app types.
            If .Rows.Count > 0 Then .Rows(0).Selected = False
            .Refresh()
        End With
    End Sub

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Builds a two-string-column table whose rows depend on the app type. Home and Professional
    ''' each produce four rows that differ only in the edition text. Server produces a longer set
    ''' that depends on connection, session mode and DBMS. Any other app type returns the table with
    ''' no rows.
    ''' </summary>
    Private Function GetDataTable() As DataTable
        Dim dt As New DataTable
        Dim col As DataColumn = Nothing
        Dim row As DataRow = Nothing
        Dim DBMS As eDBMS
        Dim strValue As String = ""
        Dim CountTotal As Integer = 0
        Dim CountAvailable As Integer = 0
        Dim lRefID As Integer = 0

        '### Spalten in DataTable anlegen
        col = New DataColumn("Beschreibung", Type.GetType("System.String"))
        ' Both columns are String, so numeric and date values assigned later are stored as text.
        dt.Columns.Add(col)
        col = New DataColumn("Wert", Type.GetType("System.String"))
        dt.Columns.Add(col)

        '### Table befüllen
        Select Case _App.Version.AppType
            Case eAppType.Home
                row = dt.Rows.Add()
                With row
                    .Item("Beschreibung") = "Programm-Edition"
                    .Item("Wert") = "MultiBaseCS Home"
                End With

                row = dt.Rows.Add()
                With row
                    .Item("Beschreibung") = "Produkt-Version"
                    .Item("Wert") = _App.Version.Version
                End With

                row = dt.Rows.Add()
                With row
                    .Item("Beschreibung") = "Benutzerkonto"
                    .Item("Wert") = _App.License_Account.Username
                End With

                ' The valid-until value stays blank when ValidYear is zero or negative. Otherwise
                ' month and year are joined with a slash and no padding, e.g. month 3 gives "3/"
                ' followed by the year.
                strValue = ""
                If _App.License_Account.ValidYear > 0 Then strValue = Application.License_Account.ValidMonth & "/" & _App.License_Account.ValidYear

                row = dt.Rows.Add()
                With row
                    .Item("Beschreibung") = "Gültig bis (Monat/Jahr)"
                    .Item("Wert") = strValue
                End With

            Case eAppType.Professional
                row = dt.Rows.Add()
                With row
                    .Item("Beschreibung") = "Programm-Edition"
                    .Item("Wert") = "MultiBaseCS Professional"
                End With

                row = dt.Rows.Add()
                With row
                    .Item("Beschreibung") = "Produkt-Version"
                    .Item("Wert") = _App.Version.Version
                End With

                row = dt.Rows.Add()
                With row
                    .Item("Beschreibung") = "Benutzerkonto"
                    .Item("Wert") = _App.License_Account.Username
                End With

                ' Same month/year rule as the Home branch.
                strValue = ""
                If _App.License_Account.ValidYear > 0 Then strValue = _App.License_Account.ValidMonth & "/" & _App.License_Account.ValidYear

                row = dt.Rows.Add()
                With row
                    .Item("Beschreibung") = "Gültig bis (Monat/Jahr)"
                    .Item("Wert") = strValue
                End With

            Case eAppType.Server
                'Ablegen Lizenzinformationen
                row = dt.Rows.Add() 'Programm-Edition
                With row
                    .Item("Beschreibung") = "Programm-Edition"
                    .Item("Wert") = "MultiBaseCS Server"
                End With

                row = dt.Rows.Add() 'Produkt-Version
                With row
                    .Item("Beschreibung") = "Produkt-Version"
                    .Item("Wert") = _App.Version.Version
                End With

                ' The source row names the INI file when its default license connection string is
                ' non-blank. Otherwise it reports the registry as the source.
                If _App.Version.INIFileData.Default_ConnectionString_License.Trim <> "" Then
                    strValue = "INI-Datei: " & _App.Version.INIFile
                Else
                    strValue = "Windows-Registry"
                End If
                row = dt.Rows.Add() 'Quelle der Lizenzverbindung
                With row
                    .Item("Beschreibung") = "Quelle der Lizenzverbindung"
                    .Item("Wert") = strValue
                End With

                ' Without a licence connection only edition, version and source are shown. This
                ' early return also skips every session-mode and app-right row below.
                If _App.License_DataBase.Connection Is Nothing Then Return dt

                ' Session modes other than Account and DataBase add no rows here, but the
                ' app-right rows after this block are still added.
                Select Case _App.System.SessionMode
                    Case clsApplication_System.eSessionMode.Account
                        row = dt.Rows.Add() 'Lizenzmodus
                        With row
                            .Item("Beschreibung") = "Lizenzmodus"
                            .Item("Wert") = "MultiBaseCS-Benutzerkonto"
                        End With

                        row = dt.Rows.Add() 'Benutzername
                        With row
                            .Item("Beschreibung") = "Benutzername"
                            .Item("Wert") = _App.License_Account.Username
                        End With

                        row = dt.Rows.Add() 'Gültigkeit der Lizenzen
                        With row
                            .Item("Beschreibung") = "Lizenz gültig bis"
                            .Item("Wert") = _App.License_Account.Licenses_ValidTo
                        End With

                        ' CountAvailable starts at the total and has the used count subtracted.
                        ' CountTotal is reused to hold the used count for that step.
                        CountTotal = _App.License_Account.Licenses_Count()
                        CountAvailable = CountTotal

                        row = dt.Rows.Add() 'Anzahl Lizenzen gesamt
                        With row
                            .Item("Beschreibung") = "Anzahl MultiBaseCS-Lizenzen (gesamt)"
                            .Item("Wert") = CountTotal
                        End With

                        CountTotal = _App.License_Account.Licenses_Used()
                        CountAvailable -= CountTotal

                        row = dt.Rows.Add() 'Anzahl Lizenzen verwendet
                        With row
                            .Item("Beschreibung") = "Anzahl MultiBaseCS-Lizenzen (in Benutzung)"
                            .Item("Wert") = _App.License_Account.Licenses_Used()
                        End With

                        ' Negative availability is clamped. With 10 licences and 12 in use, 10 -
                        ' 12 = -2 becomes 0. With 3 in use the row shows 7.
                        If CountAvailable < 0 Then CountAvailable = 0
                        row = dt.Rows.Add() 'Verfügbare Lizenzen
                        With row
                            .Item("Beschreibung") = "Verfügbare MultiBaseCS-Lizenzen"
                            .Item("Wert") = CountAvailable
                        End With

                    Case clsApplication_System.eSessionMode.DataBase

                        row = dt.Rows.Add() 'Lizenzmodus
                        With row
                            .Item("Beschreibung") = "Lizenzmodus"
                            .Item("Wert") = "Lizenzdatenbank"
                        End With

                        row = dt.Rows.Add() 'GUID_License
                        With row
                            .Item("Beschreibung") = "GUID_License"
                            .Item("Wert") = FormatGUID_Std(_App.License_DataBase.GUID_License)
                        End With

                        row = dt.Rows.Add() 'Lizenzserver
                        With row
                            .Item("Beschreibung") = "Datenbank-Server der Lizenzdatenbank"
                            .Item("Wert") = _App.License_DataBase.ConnectionHost
                        End With

                        DBMS = _App.License_DataBase.DBMS
                        ' SQL Server and Oracle each add two connection rows from the same
                        ' instance and database properties, labelled as instance/database or
                        ' SID/schema. Any other DBMS adds neither.
                        Select Case DBMS
                            Case eDBMS.eSQLServer

                                row = dt.Rows.Add() 'Instanz/Port
                                With row
                                    .Item("Beschreibung") = "Server-Instanz der Lizenzdatenbank"
                                    .Item("Wert") = _App.License_DataBase.ConnectionInstance
                                End With

                                row = dt.Rows.Add() 'Datenbank
                                With row
                                    .Item("Beschreibung") = "Name der Lizenzdatenbank"
                                    .Item("Wert") = _App.License_DataBase.ConnectionDataBase
                                End With

                            Case eDBMS.eOracle
                                row = dt.Rows.Add() 'SID
                                With row
                                    .Item("Beschreibung") = "SID der Lizenzdatenbank"
                                    .Item("Wert") = _App.License_DataBase.ConnectionInstance
                                End With

                                row = dt.Rows.Add() 'Schema
                                With row
                                    .Item("Beschreibung") = "Schema der Lizenzdatenbank"
                                    .Item("Wert") = _App.License_DataBase.ConnectionDataBase
                                End With
                        End Select

                        row = dt.Rows.Add() 'Lizenznehmer
                        With row
                            .Item("Beschreibung") = "Lizenznehmer"
                            .Item("Wert") = _App.License_DataBase.Licensee
                        End With

                        row = dt.Rows.Add() 'Ablaufdatum
                        With row
                            .Item("Beschreibung") = "Ablaufdatum der Lizenz"
                            ' Both expiry dates are shown in day.month.year form with zero
                            ' padding.
                            .Item("Wert") = Format(_App.License_DataBase.ValidtyDate, "dd.MM.yyyy")
                        End With

                        row = dt.Rows.Add() 'Ablaufdatum Sync
                        With row
                            .Item("Beschreibung") = "Ablaufdatum der Lizenz-Synchronisation"
                            .Item("Wert") = Format(_App.License_DataBase.SyncValidtyDate, "dd.MM.yyyy")
                        End With

                        row = dt.Rows.Add() 'Anzahl Lizenzen gesamt
                        With row
                            .Item("Beschreibung") = "Anzahl MultiBaseCS-Lizenzen (gesamt)"
                            .Item("Wert") = _App.License_DataBase.Total_Licenses()
                        End With

                        row = dt.Rows.Add() 'Anzahl Lizenzen verwendet
                        With row
                            .Item("Beschreibung") = "Anzahl MultiBaseCS-Lizenzen (in Benutzung)"
                            .Item("Wert") = _App.License_DataBase.Used_Licenses()
                        End With

                        row = dt.Rows.Add() 'Anzahl Lizenzen verfügbar
                        With row
                            .Item("Beschreibung") = "Verfügbare MultiBaseCS-Lizenzen"
                            .Item("Wert") = _App.License_DataBase.Available_Licenses(0, 0)
                        End With

                        ' A blank or whitespace-only LastLicenseCheckError counts as valid.
                        ' Otherwise the error text follows the invalid prefix.
                        If _App.License_DataBase.LastLicenseCheckError.Trim <> "" Then
                            strValue = "Ungültig - " & _App.License_DataBase.LastLicenseCheckError
                        Else
                            strValue = "Gültig"
                        End If
                        row = dt.Rows.Add() 'Lizenzstatus
                        With row
                            .Item("Beschreibung") = "Lizenzstatus"
                            .Item("Wert") = strValue
                        End With

                End Select

                ' Each right row shows Ja or Nein depending on HasAppRight with the given key.
                ' These keys must match the right names the application uses.
                row = dt.Rows.Add() 'Lizenz BatBase
                With row
                    .Item("Beschreibung") = "Lizenz für BatBase (Fledermausmarkierungzentrale)"
                    .Item("Wert") = IIf(_App.HasAppRight("BatBase"), "Ja", "Nein")
                End With

                ' This row appears only when the edition enum matches. The other right rows are
                ' unconditional, except development, which appears only when granted and then
                ' always shows Ja.
                If Application.Version.AppEdition = eAppEdition.BirdBase Then
                    row = dt.Rows.Add() 'Lizenz BirdBase
                    With row
                        .Item("Beschreibung") = "Lizenz für BirdBase (Beringungszentrale Hiddensee)"
                        .Item("Wert") = IIf(_App.HasAppRight("BirdBase"), "Ja", "Nein")
                    End With
                End If

                row = dt.Rows.Add() 'Lizenz Änderungsschutz
                With row
                    .Item("Beschreibung") = "Lizenz für Änderungsschutz"
                    .Item("Wert") = IIf(_App.HasAppRight("Änderungsschutz"), "Ja", "Nein")
                End With

                If _App.HasAppRight("Entwicklung") Then
                    row = dt.Rows.Add() 'Lizenz Entwicklung
                    With row
                        .Item("Beschreibung") = "Lizenz für Entwicklung"
                        .Item("Wert") = "Ja"
                    End With
                End If
                row = dt.Rows.Add() 'Lizenz FFH-Orte
                With row
                    .Item("Beschreibung") = "Lizenz für FFH-Monitoring Orte"
                    .Item("Wert") = IIf(_App.HasAppRight("FFH-Orte"), "Ja", "Nein")
                End With

                row = dt.Rows.Add() 'Lizenz Oracle
                With row
                    .Item("Beschreibung") = "Lizenz für andere SQL-Datenbanken"
                    .Item("Wert") = IIf(_App.HasAppRight("Oracle"), "Ja", "Nein")
                End With

                ' Owner IDs greater than zero are shown as Ja with a label looked up in the German
                ' user reference list. An empty lookup falls back to the numeric ID, so ID 42 with
                ' no entry gives "Ja (42)". Zero or negative gives Nein.
                lRefID = _App.ID_Owner()
                If lRefID > 0 Then
                    strValue = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CStr(lRefID), eSprache.German)
                    If strValue.Trim() = "" Then strValue = CStr(lRefID)
                    strValue = "Ja (" & strValue & ")"
                Else
                    strValue = "Nein"
                End If
                row = dt.Rows.Add() 'Offizielle Elemente
                With row
                    .Item("Beschreibung") = "Lizenz für offizielle Elemente"
                    .Item("Wert") = strValue
                End With

        End Select

        Return dt
    End Function

#End Region

#Region "Form events"

    ''' <summary>
    ''' Showing the control again can reselect the first row, so the selection is cleared on every
    ''' visibility change when rows exist.
    ''' </summary>
    Private Sub ctlLicense_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.DataGridView.Rows.Count > 0 Then Me.DataGridView.Rows(0).Selected = False
    End Sub

#End Region

#Region "Button events"

    ''' <summary>
    ''' A manual refresh always forces the import/update round trip. Its database exceptions
    ''' propagate out of the click handler.
    ''' </summary>
    Private Sub Refresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefresh.Click
        Me.RefreshData(True)
    End Sub

#End Region

End Class
