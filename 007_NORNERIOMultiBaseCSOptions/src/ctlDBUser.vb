' Shows the users who were active in the last five minutes in a read-only grid. FillGrid picks its
' source by license mode. In normal mode it reads tblProtokoll over the application's OLE DB
' connection, with SQL chosen per DBMS. In server license mode it reads tblSession through a
' separate license database connection. LoadData and the Refresh button both run FillGrid, which
' rebuilds the grid columns and binds them to the first returned table, returning False when the
' application or connection is missing, on SQLite or on any exception.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports ComponentFactory.Krypton.Toolkit

Public Class ctlDBUser

  ''' <summary>
  ''' The application must be set before FillGrid can return data, because with Nothing FillGrid
  ''' returns False at once.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)
    InitializeComponent()
    Me.Application = Application
  End Sub

  Private _App As clsApplication
  Public Property Application() As clsApplication
    Get
      Return _App
    End Get
    Set(ByVal value As clsApplication)
      _App = value
    End Set
  End Property

  ''' <summary>
  ''' Daten laden
  ''' 
  ''' </summary>
  ''' <remarks>nur von aussen</remarks>
  Public Function LoadData() As Boolean
    Return FillGrid()
  End Function


  Public Function FillGrid() As Boolean
    Try
      If _App Is Nothing Then Return False


      Dim dt1 As Date = [DateTime].Now
      ' The cutoff is five minutes before now, so at 10:30 only rows after 10:25 are shown.
      Dim dt2 As Date = DateAdd(DateInterval.Minute, -5, dt1)

      Dim SQL As String
      Dim OB As String
      Dim SCHEMA As String

      Dim DataSet As DataSet

      If _App.System.LicenseMode = eServerLicenseMode.Normal Then	'DBMS-Abfrage
        If _App.Database.OLEDBConnection Is Nothing Then Return False
        Select Case _App.Database.DBMS
          Case eDBMS.PostgreSQL
            ' FormatDate turns the cutoff into a date literal for the given connection, and that
            ' literal is put straight into the WHERE clause.
            OB = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatDate(dt2, _App.Database.OLEDBConnection, False, False)
            SQL = "SELECT UserName AS Benutzername, LoginName AS Anmeldename, ComputerName AS Computername, LoginTime AS Anmeldezeit FROM tblProtokoll " &
                  "WHERE (Datum > " & OB & ")"
          Case eDBMS.Oracle
            'Schemaname auslesen(SYSTEM)
            SCHEMA = _App.NetObjects.Access.GetSchemaName(_App.Database.OLEDBConnection, "", Nothing)
            OB = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatDate(dt2, _App.Database.OLEDBConnection, False, False)
            ' Oracle needs the schema prefix read from the connection, and the Datum text is
            ' parsed with TO_DATE in the given format before it is compared with the cutoff.
            SQL = "SELECT UserName AS Benutzername, LoginName AS Anmeldename, ComputerName AS Computername, LoginTime AS Anmeldezeit FROM " & SCHEMA & ".tblProtokoll " &
                  "WHERE (TO_DATE(Datum, 'yyyy-mm-dd hh24:mi:ss') > " & OB & ")"
          Case eDBMS.SQLLite
            ' For SQLite the header shows a notice instead of data, the grid is hidden and False
            ' is returned.
            Header1.Text = "Für das aktuelle Datenbankformat ist diese Information nicht verfügbar."
            DataGridView.Visible = False
            Return False
          Case Else
            OB = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatDate(dt2, _App.Database.OLEDBConnection, False, False)
            SQL = "SELECT UserName AS Benutzername, LoginName AS Anmeldename, ComputerName AS Computername, LoginTime AS Anmeldezeit FROM tblProtokoll " &
                  "WHERE (Datum > " & OB & ")"
        End Select
        ' Only Tables(0) of the result is used below, and the aliases from the SELECT become the
        ' grid's header texts.
        DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
        'Spaltennamen
        With DataSet.Tables(0)
          If .Columns.Count > 0 Then
            .Columns("Benutzername").ColumnName = "Benutzername"
            .Columns("Anmeldename").ColumnName = "Anmeldename"
            .Columns("Computername").ColumnName = "Computername"
            ' Only this column gets a header text that differs from its alias.
            .Columns("Anmeldezeit").ColumnName = "Datum / Anmeldezeit"
          End If
        End With

      Else
        'Serverlicensemode
        Dim BL As New clsDataBaseLicense("MultiBaseCS", 400)
        ' In server license mode the session table lives in the license database, so without that
        ' connection the method returns False.
        If BL.Connection Is Nothing Then Return False

        OB = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.FormatDate(dt2, BL.Connection, False, False)
        SQL = "SELECT UserName AS Benutzername, SessionStart AS Anmeldezeit, DataBaseName AS Datenbank FROM tblSession " &
              "WHERE (SessionStart > " & OB & ")"
        ' This query passes a zero timeout and no transaction, unlike the normal-mode query.
        DataSet = _App.NetObjects.Access.GetDataSet(BL.Connection, SQL, 0, False, Nothing)
        'Spaltennamen
        With DataSet.Tables(0)
          If .Columns.Count > 0 Then
            .Columns("Benutzername").ColumnName = "Benutzername"
            .Columns("Anmeldezeit").ColumnName = "Datum / letzte Aktivität"
            .Columns("Datenbank").ColumnName = "Datenbank"
          End If
        End With


        ' The license connection is closed once the DataSet is filled, and the grid is then bound
        ' to the DataSet rather than to the connection.
        BL.Connection.Close()
      End If


      With DataGridView
        ' Clearing the columns lets the grid regenerate them from the new table, whose columns
        ' differ between the two license modes.
        .Columns.Clear()                                                        'Alle Spalten löschen und neu erstellen
        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect
        .ReadOnly = True
        .AllowDrop = False
        .AllowUserToAddRows = False
        .AllowUserToDeleteRows = False
        .AllowUserToResizeRows = False
        .AllowUserToResizeColumns = False
        .AllowUserToOrderColumns = False
        .RowHeadersVisible = False
        .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCellsExceptHeader)  'Text nicht in einer Zeile
        .ScrollBars = ScrollBars.Vertical

        .GridStyles.StyleBackground = PaletteBackStyle.GridBackgroundCustom1

        .DataSource = DataSet.Tables(0)

        ' Visible is set again because the SQLite branch or an earlier failure may have hidden the
        ' grid, and the first row is then deselected so no row looks picked.
        .Visible = True
        'Erste Zeile nicht anzeigen
        If .Rows.Count > 0 Then .Rows(0).Selected = False
      End With
    Catch ex As Exception
      ' Any failure in the query or the binding hides the grid and reports False, and the header
      ' text is left unchanged.
      DataGridView.Visible = False
      Return False
    End Try
    Return True
  End Function



  Private Sub ctlDBUser_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
    ' Errors are ignored here, so deselecting the first row on each visibility change never
    ' raises.
    On Error Resume Next
    'Erste Zeile nicht anzeigen
    If DataGridView.Rows.Count > 0 Then DataGridView.Rows(0).Selected = False
  End Sub

  Private Sub Refresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Refresh.Click
    ' The return value of FillGrid is not used here.
    FillGrid()
  End Sub

End Class
