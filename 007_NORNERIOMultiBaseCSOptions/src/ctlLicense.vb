' A user control that shows licence details for the running application as a read-only two-column
' grid of description and value pairs. Assigning the Application property, which the constructor
' also does, rebuilds the grid through RefreshData; the refresh button and later assignments
' rebuild it again. RefreshData gets a fresh table from GetDataTable, then binds and styles the
' grid. GetDataTable chooses its rows by edition: Home and Professional read licensee details from
' stored user settings, while Server shows either dongle data or data from a database licence
' object, depending on the licence mode. Both methods catch every exception and report failure
' only through False or Nothing.
Imports ComponentFactory.Krypton.Toolkit.ButtonSpecAny

Public Class ctlLicense

    ''' <summary>
    ''' Stays Nothing until the Application property is set; while it is Nothing, RefreshData does
    ''' nothing and returns False.
    ''' </summary>
    Private _App As MultiBaseCS.BaseClasses.clsApplication = Nothing

    ''' <summary>
    ''' The setter always rebuilds the grid, even when the same application object is assigned
    ''' again.
    ''' </summary>
    Public Property Application() As MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As MultiBaseCS.BaseClasses.clsApplication)
            _App = value
            RefreshData()
        End Set
    End Property

    ''' <summary>
    ''' InitializeComponent has to run before the property is set, because the setter's RefreshData
    ''' call works on the DataGridView that it creates.
    ''' </summary>
    Public Sub New(Application As MultiBaseCS.BaseClasses.clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

    End Sub

    ''' <summary>
    ''' Returns True once the table is bound and styled, and False when no application is set or any
    ''' step throws. If GetDataTable returns Nothing, the grid has no columns, the column lookups
    ''' below throw, and the result is False.
    ''' </summary>
    Public Function RefreshData() As Boolean

        Try

            If _App Is Nothing Then Return False

            Dim dt As DataTable
            dt = GetDataTable()

            With DataGridView
                ' Removes the columns left from the previous binding, so the new DataSource
                ' generates only the two columns of the fresh table.
                .Columns.Clear()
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

                ' The grid's columns come from the table's column names, so the "Beschreibung" and
                ' "Wert" lookups below depend on GetDataTable keeping those exact names.
                .DataSource = dt
                .Columns("Beschreibung").SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns("Wert").SortMode = DataGridViewColumnSortMode.NotSortable
                ' Fill weights are relative shares of the width. In dongle mode a 30/70 split
                ' gives the value column more room, for example for the licence file path.
                ' Otherwise the split is 55/45. This check reads only the licence mode, not the
                ' edition.
                If _App.System.LicenseMode = MultiBaseCS.BaseClasses.clsEnums.eServerLicenseMode.Dongle Then
                    .Columns("Beschreibung").FillWeight = 30.0F
                    .Columns("Wert").FillWeight = 70.0F
                Else
                    .Columns("Beschreibung").FillWeight = 55.0F
                    .Columns("Wert").FillWeight = 45.0F
                End If
                .Visible = True
                ' Clears the selection of the first row after binding, so no row starts out
                ' highlighted.
                If .Rows.Count > 0 Then .Rows(0).Selected = False
                .Refresh()
            End With
            Return True

        Catch ex As Exception
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Builds a new table on every call, and its row order is the display order because sorting is
    ''' turned off in RefreshData. An edition that matches none of the cases yields a table with
    ''' both columns and no rows. Any exception yields Nothing.
    ''' </summary>
    Private Function GetDataTable() As DataTable

        Try

            Dim myTable As New DataTable
            Dim column As DataColumn = Nothing
            Dim myRow As DataRow = Nothing

            Dim strName As String = ""
            Dim strOrga As String = ""

            ' Both columns are strings, so numeric values assigned later are stored as their text.
            column = New DataColumn("Beschreibung", Type.GetType("System.String"))
            myTable.Columns.Add(column)
            column = New DataColumn("Wert", Type.GetType("System.String"))
            myTable.Columns.Add(column)

            Select Case _App.Version.AppType
                Case MultiBaseCS.BaseClasses.clsEnums.eAppType.MultiBaseCS_Home

                    myRow = myTable.Rows.Add
                    With myRow
                        .Item("Beschreibung") = "Programm-Edition"
                        .Item("Wert") = "MultiBaseCS Home"
                    End With

                    myRow = myTable.Rows.Add
                    With myRow
                        .Item("Beschreibung") = "Produkt-Version"
                        .Item("Wert") = _App.Version.Version_Major & "." & _App.Version.Version_Minor & ".0." & _App.Version.Version_Revision
                    End With

                    myRow = myTable.Rows.Add
                    With myRow
                        .Item("Beschreibung") = "Produkt-Schlüssel (CD-Key)"
                        .Item("Wert") = _App.Version.CDKey
                    End With

                    ' GetSetting reads from the Visual Basic application settings area and returns
                    ' "" when a value is missing. The application name, section and key names,
                    ' including "Organiation", have to match exactly what was saved.
                    strName = GetSetting("MultiBaseCS »Home« Version 3", "UserInformations", "Firstname", "")
                    strName = strName & " " & GetSetting("MultiBaseCS »Home« Version 3", "UserInformations", "Lastname", "")
                    strOrga = GetSetting("MultiBaseCS »Home« Version 3", "UserInformations", "Organiation", "")
                    ' With first name "First", last name "Last" and organisation "Org", the value
                    ' becomes "First Last, Org". Without an organisation it is "First Last". When
                    ' every value is empty, the lone space is trimmed away and the value is "".
                    If strOrga.Trim <> "" Then strName = strName.Trim & ", " & strOrga.Trim
                    myRow = myTable.Rows.Add
                    With myRow
                        .Item("Beschreibung") = "Lizenznehmer"
                        .Item("Wert") = strName.Trim
                    End With

                Case MultiBaseCS.BaseClasses.clsEnums.eAppType.MultiBaseCS_Professional

                    myRow = myTable.Rows.Add
                    With myRow
                        .Item("Beschreibung") = "Programm-Edition"
                        .Item("Wert") = "MultiBaseCS Professional"
                    End With

                    myRow = myTable.Rows.Add
                    With myRow
                        .Item("Beschreibung") = "Produkt-Version"
                        .Item("Wert") = _App.Version.Version_Major & "." & _App.Version.Version_Minor & ".0." & _App.Version.Version_Revision
                    End With

                    myRow = myTable.Rows.Add
                    With myRow
                        .Item("Beschreibung") = "Produkt-Schlüssel (CD-Key)"
                        .Item("Wert") = _App.Version.CDKey
                    End With

                    myRow = myTable.Rows.Add
                    With myRow
                        .Item("Beschreibung") = "Lizenz aktiviert"
                        ' IIf turns the boolean activation flag into "Ja" or "Nein".
                        .Item("Wert") = IIf(_App.Version.Aktivierung, "Ja", "Nein")
                    End With

                    ' Professional reads the same keys under its own application name, so its
                    ' licensee details are stored apart from the Home edition's.
                    strName = GetSetting("MultiBaseCS »Professional« Version 3", "UserInformations", "Firstname", "")
                    strName = strName & " " & GetSetting("MultiBaseCS »Professional« Version 3", "UserInformations", "Lastname", "")
                    strOrga = GetSetting("MultiBaseCS »Professional« Version 3", "UserInformations", "Organiation", "")
                    If strOrga.Trim <> "" Then strName = strName.Trim & ", " & strOrga.Trim
                    myRow = myTable.Rows.Add
                    With myRow
                        .Item("Beschreibung") = "Lizenznehmer"
                        .Item("Wert") = strName.Trim
                    End With

                Case MultiBaseCS.BaseClasses.clsEnums.eAppType.MultiBaseCS_Server

                    ' The dongle branch reads everything from the version object. The other branch
                    ' asks a separate database licence object.
                    If _App.System.LicenseMode = MultiBaseCS.BaseClasses.clsEnums.eServerLicenseMode.Dongle Then
                        ' Only Dongle License

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Programm-Edition"
                            .Item("Wert") = "MultiBaseCS Server"
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Produkt-Version"
                            .Item("Wert") = _App.Version.Version_Major & "." & _App.Version.Version_Minor & ".0." & _App.Version.Version_Revision
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Dongle-Seriennummer"
                            ' IIf returns either the number or the message text, and the string
                            ' column stores whichever it gets. A serial number of 0 or below shows
                            ' "konnte nicht ermittelt werden".
                            .Item("Wert") = IIf(_App.Version.DongleSerienNr > 0, _App.Version.DongleSerienNr, "konnte nicht ermittelt werden")
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Anzahl Lizenzen"
                            ' Here the test is >= 0, so a count of 0 is shown as "0". Only a
                            ' negative value shows the message. The same rule applies to the free
                            ' licence count below.
                            .Item("Wert") = IIf(_App.Version.Dongle_License_Total >= 0, _App.Version.Dongle_License_Total, "konnte nicht ermittelt werden")
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Anzahl freie Lizenzen"
                            .Item("Wert") = IIf(_App.Version.Dongle_License_Free >= 0, _App.Version.Dongle_License_Free, "konnte nicht ermittelt werden")
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Pfad zur Lizenzdatei"
                            .Item("Wert") = _App.Version.LizensFile
                        End With

                    Else

                        ' A new licence object is created on each rebuild, using the product name
                        ' and the Server edition.
                        Dim license As New Global.NORNERIO.Standard.Components.clsDataBaseLicense("MultiBaseCS", MultiBaseCS.BaseClasses.clsEnums.eAppType.MultiBaseCS_Server)

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Programm-Edition"
                            .Item("Wert") = "MultiBaseCS Server"
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Produkt-Version"
                            .Item("Wert") = _App.Version.Version_Major & "." & _App.Version.Version_Minor & ".0." & _App.Version.Version_Revision
                        End With

                        ' Without a connection the table is returned with only the edition and
                        ' version rows. RefreshData still binds it and returns True.
                        If license.Connection Is Nothing Then Return myTable

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Datenbank-Server der Lizenzdatenbank"
                            .Item("Wert") = license.ConnectionHost
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Server-Instanz der Lizenzdatenbank"
                            .Item("Wert") = license.ConnectionInstance
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Name der Lizenzdatenbank"
                            .Item("Wert") = license.ConnectionDataBase
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Lizenznehmer"
                            .Item("Wert") = license.Licensee
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Ablaufdatum der Lizenz"
                            ' Shows the expiry date in day.month.year form, for example
                            ' "31.12.2025".
                            .Item("Wert") = Format(license.ValidtyDate, "dd.MM.yyyy")
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Anzahl MultiBaseCS-Lizenzen (gesamt)"
                            .Item("Wert") = license.Total_Licenses
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Anzahl MultiBaseCS-Lizenzen (in Benutzung)"
                            .Item("Wert") = license.Used_Licenses
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Verfügbare MultiBaseCS-Lizenzen"
                            .Item("Wert") = license.Available_Licenses
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Lizenz für ArcReader-Kartenanzeige"
                            ' Each right is looked up by its exact string name and shown as "Ja"
                            ' or "Nein". These rows appear whenever a connection exists.
                            .Item("Wert") = IIf(license.HasAppRight("ArcReader"), "Ja", "Nein")
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Lizenz für MagicMaps-Kartenanzeige"
                            .Item("Wert") = IIf(license.HasAppRight("MagicMaps"), "Ja", "Nein")
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Lizenz für BatBase (Fledermausmarkierungzentrale)"
                            .Item("Wert") = IIf(license.HasAppRight("BatBase"), "Ja", "Nein")
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Lizenz für Änderungsschutz"
                            .Item("Wert") = IIf(license.HasAppRight("Änderungsschutz"), "Ja", "Nein")
                        End With

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Lizenz für GIS-Tabelle (Schreiben systemeinheitlicher Geo-Features)"
                            .Item("Wert") = IIf(license.HasAppRight("GIS-Table"), "Ja", "Nein")
                        End With

                        ' Unlike the other rights, the development row is added only when that
                        ' right is present. The row count therefore varies, and there is never a
                        ' "Nein" row for it.
                        If license.HasAppRight("Entwicklung") Then
                            myRow = myTable.Rows.Add
                            With myRow
                                .Item("Beschreibung") = "Lizenz für Entwicklung"
                                .Item("Wert") = "Ja"
                            End With
                        End If

                        myRow = myTable.Rows.Add
                        With myRow
                            .Item("Beschreibung") = "Lizenz für FFH-Monitoring Orte"
                            .Item("Wert") = IIf(license.HasAppRight("FFH-Orte"), "Ja", "Nein")
                        End With

                    End If

            End Select

            ' Reached by the Home and Professional cases, by both Server branches except the early
            ' return, and by editions that match no case.
            Return myTable

        Catch ex As Exception
            ' A Nothing result makes RefreshData fail and return False.
            Return Nothing

        End Try

    End Function

    ''' <summary>
    ''' Clears the first row's selection again each time visibility changes, so the grid does not
    ''' show a highlighted row when the control is displayed. Errors, for example before the grid
    ''' has rows, are ignored.
    ''' </summary>
    Private Sub ctlLicense_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged

        Try
            If DataGridView.Rows.Count > 0 Then DataGridView.Rows(0).Selected = False
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the whole table from the current application. The Boolean result is discarded, so a
    ''' failed refresh gives the user no feedback.
    ''' </summary>
    Private Sub Refresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click

        RefreshData()

    End Sub

End Class
