' Keeps the time of day in tblDaten.Datum and its text copy in the tblDetails row with ID_UF 7 in
' step, strips times from Datum, shows one stored application configuration, sets the picture
' folder parameter and empties the data tables. The three time routines share one pattern: return
' True at once for any DBMS other than SQL Server, Oracle or PostgreSQL, then build a query in
' that DBMS's dialect, then act per row or in one set-based update. The row loops share the
' class's CancelRequested flag and Progress dialog. A confirmed cancel returns True, so the caller
' sees no failure. Exceptions in the two row loops are rewrapped with a German message naming the
' routine.
Imports NORNERIO.Standard.Components
Imports Microsoft.VisualBasic
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses

Partial Public Class clsDataMaintenance

#Region "Declarations "
#End Region

#Region "Datenpflegen-Funktionen"

    ''' <summary>
    ''' Copies the HH:mm part of each tblDaten.Datum not locked in tblLockStatus into its ID_UF 7
    ''' detail row. It inserts the detail where none exists and overwrites it where its text
    ''' differs. A time of exactly 00:00 counts as no time and is left out.
    ''' </summary>
    Private Function DoWork_UpdateUhrzeitDetailsFromDatum() As Boolean
        Try
            Dim SQL As String

            Dim sb As New System.Text.StringBuilder
            Dim ds As DataSet
            Dim Uhrzeit As String
            Dim GUID_Details As String
            Dim GUID_Daten As String

            If CancelRequested Then Return True

            RaiseEvent LogAction("DoWork_UpdateUhrzeitDetailsFromDatum: Start")

            ' Guard: any other DBMS ends the routine as a no-op success before a query is built;
            ' the Case Else in the next Select only repeats this.
            Select Case DataBase.DBMS
                Case Enums.eDBMS.eSQLServer
                Case Enums.eDBMS.eOracle
                Case Enums.eDBMS.ePostGreSQL
                Case Else
                    Return True
            End Select

            Select Case DataBase.DBMS
                Case Enums.eDBMS.eSQLServer
                    sb.Append("SELECT A.* FROM (")
                    ' A missing detail becomes '' here and '-1' on Oracle/PostgreSQL; neither
                    ' equals a HH:mm text, so the outer filter keeps records that have no detail
                    ' yet. Because only differing rows come back, a second run right after a full
                    ' run finds nothing to do.
                    sb.Append("SELECT tblDaten.GUID_Daten, FORMAT(Datum,'HH:mm') AS Uhrzeit, ISNULL(tblDetails.Wert, '') AS Uhrzeit_Detail, tblDetails.GUID_Details AS GUID_Details ")
                    sb.Append("FROM tblDaten ")
                    sb.Append("LEFT OUTER JOIN tblDetails ON tblDaten.GUID_Daten = tblDetails.GUID_Daten and tblDetails.ID_UF=7 ")
                    ' Hours plus minutes is zero only at midnight, e.g. 14:05 gives 14+5=19 and is
                    ' kept; seconds are ignored, so 00:00:30 is treated as midnight.
                    sb.Append("WHERE DATEPART(hh, Datum) + DATEPART(n, Datum) > 0 ")
                    sb.Append("AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE tblLockStatus.ID_LockType > 0)")
                    sb.Append(") A WHERE A.Uhrzeit <> RTRIM(LTRIM(A.Uhrzeit_Detail))")
                Case Enums.eDBMS.ePostGreSQL
                    sb.Append("SELECT A.* FROM (")
                    sb.Append("SELECT tblDaten.GUID_Daten, TO_CHAR(Datum,'HH24:MI') AS Uhrzeit, COALESCE(tblDetails.Wert, '-1') AS Uhrzeit_Detail, tblDetails.GUID_Details AS GUID_Details ")
                    sb.Append("FROM tblDaten ")
                    sb.Append("LEFT OUTER JOIN tblDetails ON tblDaten.GUID_Daten = tblDetails.GUID_Daten and tblDetails.ID_UF=7 ")
                    ' Same midnight test as the SQL Server branch, done on the formatted text
                    ' instead of date parts.
                    sb.Append("WHERE TO_CHAR(Datum, 'HH24:MI') <> '00:00' ")
                    sb.Append("AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE tblLockStatus.ID_LockType > 0)")
                    sb.Append(") A WHERE A.Uhrzeit <> RTRIM(LTRIM(A.Uhrzeit_Detail))")

                Case Enums.eDBMS.eOracle
                    sb.Append("SELECT A.* FROM (")
                    sb.Append("SELECT tblDaten.GUID_Daten, TO_CHAR(Datum,'HH24:MI') AS Uhrzeit, NVL(tblDetails.Wert, '-1') AS Uhrzeit_Detail, tblDetails.GUID_Details AS GUID_Details ")
                    sb.Append("FROM tblDaten ")
                    sb.Append("LEFT OUTER JOIN tblDetails ON tblDaten.GUID_Daten = tblDetails.GUID_Daten and tblDetails.ID_UF=7 ")
                    sb.Append("WHERE TO_CHAR(Datum, 'HH24:MI') <> '00:00' ")
                    sb.Append("AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE tblLockStatus.ID_LockType > 0)")
                    sb.Append(") A WHERE A.Uhrzeit <> RTRIM(LTRIM(A.Uhrzeit_Detail))")

                Case Else : Return True
            End Select

            ds = DataBase.GetDataset(sb.ToString)

            ' Nothing differs: the routine returns before the progress dialog is set up.
            If ds.Tables(0).Rows.Count = 0 Then Return True

            ' The progress maximum is the row count and each row calls PerformStep once, so the
            ' bar is full when the loop ends.
            SetProgressData("Uhrzeiten werden aktualisiert... Bitte warten...", 0, ds.Tables(0).Rows.Count, 0)
            System.Windows.Forms.Application.DoEvents()
            If Not Progress Is Nothing Then
                Progress.FooterText = ""
                Progress.IsShowFooterText = True
                Progress.AllowCancel = True
            End If


            For Each Row As DataRow In ds.Tables(0).Rows
                If Not Progress Is Nothing Then
                    If Progress.IsCancelClicked Then
                        ' Yes stops with True and keeps the rows already written; No clears the
                        ' flag so the loop continues without asking again.
                        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            Return True
                        Else
                            Progress.IsCancelClicked = False
                        End If
                    End If
                    Progress?.PerformStep()
                End If

                'Felder Datensatz zuweisen:
                GUID_Daten = NZ(Row.Item("GUID_Daten"), "").ToString
                GUID_Details = NZ(Row.Item("GUID_Details"), "").ToString
                Uhrzeit = NZ(Row.Item("Uhrzeit"), "")

                ' A record with no detail comes back from the LEFT JOIN with a null GUID_Details;
                ' then a new detail with a fresh GUID is inserted, otherwise the existing detail
                ' is overwritten.
                If GUID_Empty(GUID_Details) Then
                    'Detail in Uhrzeit anlegen:
                    GUID_Details = System.Guid.NewGuid.ToString
                    ' Single quotes in the time text are doubled so the value stays a valid SQL
                    ' string literal.
                    SQL = "INSERT INTO tblDetails (GUID_Details,ID_UF,UserItem,Wert,GUID_Daten) VALUES (" & FormatGUID(GUID_Details, DataBase.OLEDBConnection, ",", True) & ",7,NULL,'" & Uhrzeit.Replace("'", "''") & "'," & FormatGUID(GUID_Daten, DataBase.OLEDBConnection, ",", True) & ")"
                Else
                    'Detail aktualisieren:
                    SQL = "UPDATE tblDetails SET Wert='" & Uhrzeit.Replace("'", "''") & "' WHERE GUID_Details=" & FormatGUID(GUID_Details, DataBase.OLEDBConnection, ",", True)
                End If
                DataBase.Execute(SQL)
                ' The parent tblDaten record gets its change date updated, since only its detail
                ' row was written.
                clsGlobalFunctions.UpdateChangeDateByGUID(_App, clsCloudTables.eCloudTables.tblDaten, GUID_Daten, "")
            Next

            Return True

        Catch ex As Exception
            ' Any failure is rethrown with the routine name, with the original exception kept as
            ' InnerException.
            Throw New Exception("Die Datenpflege für UpdateUhrzeitDetailsFromDatum war nicht erfolgreich.", ex)
        Finally
            ' Runs on every exit from the Try, including the early returns, a cancel and
            ' exceptions, so the cancel button is switched off and the finish entry is logged each
            ' time.
            If Not Progress Is Nothing Then Progress.AllowCancel = False
            RaiseEvent LogAction("DoWork_UpdateUhrzeitDetailsFromDatum: Fertiggestellt")
        End Try
    End Function

    ''' <summary>
    ''' Reverse direction: takes the time text from each unlocked record's ID_UF 7 detail and writes
    ''' it into the time part of tblDaten.Datum, keeping the date. Records with no detail text or no
    ''' Datum are not selected.
    ''' </summary>
    Private Function DoWork_UpdateUhrzeitDatumFromDetails() As Boolean
        Try
            Dim SQL As String

            Dim sb As New System.Text.StringBuilder
            Dim ds As DataSet
            Dim Uhrzeit As String
            Dim GUID_Daten As String
            Dim U_Detail As String
            Dim Datum As Date
            Dim ÄnderungTage As Integer

            If CancelRequested Then Return True
            RaiseEvent LogAction("DoWork_UpdateUhrzeitDatumFromDetails: Start")

            Select Case DataBase.DBMS
                Case Enums.eDBMS.eSQLServer
                Case Enums.eDBMS.eOracle
                Case Enums.eDBMS.ePostGreSQL
                Case Else
                    Return True
            End Select

            Select Case DataBase.DBMS
                Case Enums.eDBMS.eSQLServer
                    sb.Append("SELECT A.* FROM (")
                    ' Only records whose formatted Datum time differs from the trimmed detail come
                    ' back; on Oracle/PostgreSQL '-1' marks a missing value where SQL Server uses
                    ' ''.
                    sb.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDaten.Datum AS Datum, ISNULL(FORMAT(Datum,'HH:mm'),'') AS Uhrzeit, ISNULL(tblDetails.Wert, '') AS Uhrzeit_Detail ")
                    sb.Append("FROM tblDaten ")
                    sb.Append("LEFT OUTER JOIN tblDetails ON tblDaten.GUID_Daten = tblDetails.GUID_Daten and tblDetails.ID_UF=7 ")
                    sb.Append("WHERE ISNULL(tblDetails.Wert, '') <> '' AND NOT Datum IS NULL ")
                    sb.Append("AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE tblLockStatus.ID_LockType > 0)")
                    sb.Append(") A WHERE A.Uhrzeit <> RTRIM(LTRIM(A.Uhrzeit_Detail))")
                Case Enums.eDBMS.ePostGreSQL
                    sb.Append("SELECT A.* FROM (")
                    sb.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDaten.Datum AS Datum, COALESCE(TO_CHAR(Datum,'HH24:MI'),'-1') AS Uhrzeit, COALESCE(tblDetails.Wert, '-1') AS Uhrzeit_Detail ")
                    sb.Append("FROM tblDaten ")
                    sb.Append("LEFT OUTER JOIN tblDetails ON tblDaten.GUID_Daten = tblDetails.GUID_Daten and tblDetails.ID_UF=7 ")
                    sb.Append("WHERE COALESCE(tblDetails.Wert, '-1') <> '-1' AND NOT Datum IS NULL ")
                    sb.Append("AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE tblLockStatus.ID_LockType > 0)")
                    sb.Append(") A WHERE A.Uhrzeit <> RTRIM(LTRIM(A.Uhrzeit_Detail))")

                Case Enums.eDBMS.eOracle
                    sb.Append("SELECT A.* FROM (")
                    sb.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDaten.Datum AS Datum, NVL(TO_CHAR(Datum,'HH24:MI'),'-1') AS Uhrzeit, NVL(tblDetails.Wert, '-1') AS Uhrzeit_Detail ")
                    sb.Append("FROM tblDaten ")
                    sb.Append("LEFT OUTER JOIN tblDetails ON tblDaten.GUID_Daten = tblDetails.GUID_Daten and tblDetails.ID_UF=7 ")
                    sb.Append("WHERE NVL(tblDetails.Wert, '-1') <> '-1' AND NOT Datum IS NULL ")
                    sb.Append("AND NOT tblDaten.GUID_Daten IN (SELECT GUID_Item FROM tblLockStatus WHERE tblLockStatus.ID_LockType > 0)")
                    sb.Append(") A WHERE A.Uhrzeit <> RTRIM(LTRIM(A.Uhrzeit_Detail))")

                Case Else : Return True
            End Select

            ds = DataBase.GetDataset(sb.ToString)

            If ds.Tables(0).Rows.Count = 0 Then Return True

            SetProgressData("Uhrzeiten werden aktualisiert... Bitte warten...", 0, ds.Tables(0).Rows.Count, 0)
            System.Windows.Forms.Application.DoEvents()
            If Not Progress Is Nothing Then
                Progress.FooterText = ""
                Progress.IsShowFooterText = True
                Progress.AllowCancel = True
            End If


            For Each Row As DataRow In ds.Tables(0).Rows
                If Not Progress Is Nothing Then
                    If Progress.IsCancelClicked Then
                        If MessageBox.Show("Möchten Sie die Bearbeitung wirklich abbrechen?",
                    _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                            Return True
                        Else
                            Progress.IsCancelClicked = False
                        End If
                    End If
                    Progress?.PerformStep()
                End If

                ÄnderungTage = 0

                'Felder Datensatz zuweisen:
                GUID_Daten = NZ(Row.Item("GUID_Daten"), "").ToString
                U_Detail = NZ(Row.Item("Uhrzeit_Detail"), "")
                ' Uhrzeit first holds the whole Datum value as text; it is parsed below and then
                ' reused for the rebuilt date-and-time string.
                Uhrzeit = NZ(Row.Item("Datum"), "")

                ' Accepts '.' and ';' as separators, e.g. '14.30' becomes '14:30' before it is
                ' parsed.
                U_Detail = U_Detail.Replace(".", ":")
                U_Detail = U_Detail.Replace(";", ":")
                ' 24:00 does not parse as a time, so it is stored as 00:00 with a one-day carry: a
                ' record on day D at 08:00 with detail '24.00' ends up on day D+1 at 00:00.
                If U_Detail.Trim = "24:00" Then
                    U_Detail = "00:00"
                    ÄnderungTage = 1
                End If

                ' A Datum that does not parse skips the row instead of failing the run.
                If Not IsDate(Uhrzeit) Then Continue For

                Datum = CDate(Uhrzeit)
                ' A record already at midnight counts as matching a detail of 24:00 and is not moved again.
                If ÄnderungTage > 0 AndAlso Datum.Hour = 0 AndAlso Datum.Minute = 0 Then Continue For
                ' Rebuilds the value as dd.MM.yyyy plus the detail text. Parsing depends on the
                ' current culture accepting that form. Detail text that is not a time, e.g. 'abc',
                ' fails IsDate below and the row is skipped.
                Uhrzeit = (Datum.ToString("dd.MM.yyyy")) & " " & U_Detail
                Uhrzeit = Uhrzeit.Trim
                If Not IsDate(Uhrzeit) Then Continue For
                Datum = CDate(Uhrzeit)

                ' The day carry is added after parsing, so DateAdd handles month and year ends.
                If ÄnderungTage > 0 Then Datum = DateAdd(DateInterval.Day, ÄnderungTage, Datum)
                ' Date_Changed is set to the current time directly in this statement, not through
                ' UpdateChangeDateByGUID as in the other direction.
                SQL = "UPDATE tblDaten SET Datum=" & FormatDate(Datum, DataBase.OLEDBConnection, True) & ", Date_Changed=" & FormatDate(Now, DataBase.OLEDBConnection, True) & " WHERE GUID_Daten=" & FormatGUID(GUID_Daten, DataBase.OLEDBConnection, ",", True)
                DataBase.Execute(SQL)
            Next
            ' Logged only when the loop completes; with no Finally block, a confirmed cancel or an
            ' exception leaves without this entry.
            RaiseEvent LogAction("DoWork_UpdateUhrzeitDatumFromDetails: Fertiggestellt")
            Return True
        Catch ex As Exception
            Throw New Exception("Die Datenpflege für UpdateUhrzeitDatumFromDetails war nicht erfolgreich.", ex)
        End Try
    End Function

    ''' <summary>
    ''' Removes the time of day from each tblDaten.Datum that is not at midnight, in one update
    ''' handed to UpdateFieldValue together with the progress dialog. The condition matches the one
    ''' in DoWork_UpdateUhrzeitDetailsFromDatum but carries no tblLockStatus filter. There is no Try
    ''' block, so errors reach the caller unwrapped.
    ''' </summary>
    Private Function DoWork_DeleteUhrzeitFromDatum() As Boolean
        If CancelRequested Then Return True
        RaiseEvent LogAction("DoWork_DeleteUhrzeitFromDatum: Start")

        Select Case DataBase.DBMS
            Case Enums.eDBMS.eSQLServer
            Case Enums.eDBMS.eOracle
            Case Enums.eDBMS.ePostGreSQL
            Case Else
                Return True
        End Select

        Select Case DataBase.DBMS
            ' FORMAT gives a dd.MM.yyyy text, and CONVERT style 104 reads that day.month.year form
            ' back as a bare date, so the time becomes 00:00.
            Case Enums.eDBMS.eSQLServer
                'Jetzt wird die Uhrzeit vom Datum entfernt:
                _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, "tblDaten", "Datum", "CONVERT(DATE,FORMAT(Datum,'dd.MM.yyyy'),104)",
                "DATEPART(hh, Datum) + DATEPART(n, Datum) > 0", 5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Me.Progress, False)
            Case Enums.eDBMS.ePostGreSQL
                ' Formatting to DD.MON.YYYY and reading it back with the same mask drops hours and
                ' minutes, leaving midnight of the same day.
                _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, "tblDaten", "Datum", "TO_DATE(TO_CHAR(Datum,'DD.MON.YYYY'),'DD.MON.YYYY')",
                "TO_CHAR(Datum, 'HH24:MI') <> '00:00'", 5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Me.Progress, False)

            ' Same expression and condition as the PostgreSQL branch.
            Case Enums.eDBMS.eOracle
                'Jetzt wird die Uhrzeit vom Datum entfernt:
                _App.NetObjects.Access.UpdateFieldValue(DataBase.OLEDBConnection, "tblDaten", "Datum", "TO_DATE(TO_CHAR(Datum,'DD.MON.YYYY'),'DD.MON.YYYY')",
                "TO_CHAR(Datum, 'HH24:MI') <> '00:00'", 5000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Me.Progress, False)

            Case Else : Return True
        End Select

        RaiseEvent LogAction("DoWork_DeleteUhrzeitFromDatum: Fertiggestellt")
        Return True
    End Function

    ''' <summary>
    ''' Shows the connection-string form modally and disposes it afterwards; the result is True
    ''' whatever the user does in the form.
    ''' </summary>
    Private Function DoWork_CreateConnectionString() As Boolean
        Dim objForm As New Forms.frmConnectionString
        objForm.ShowDialog()
        objForm.Dispose()
        Return True
    End Function

    ''' <summary>
    ''' Lets the user pick one application configuration and lists its parameters in a property
    ''' grid, grouped as User-Registry or Datenbank-Parameter. It returns False when the picker is
    ''' cancelled or the placeholder stays selected, and True after the grid dialog closes. With no
    ''' declared return type, the result is an Object.
    ''' </summary>
    Private Function DoWork_ShowApplicationConfigItems()
        Dim ds As DataSet
        Dim InputItem As New NORNERIO.Standard.Controls.frmInputItem
        Dim ShowProperties As Forms.frmShowProperties
        Dim lvi As ListViewItem
        Dim lvi1 As ListViewItem
        Dim ID_AppConfig As Integer

        Dim RegistrySection As String
        Dim RegistryKey As String
        Dim RegistryFormName As String
        Dim ConfigValue As String
        Dim ID_Parameter As Integer
        Dim ID_ConfigType As Integer

        Dim Caption As String = ""
        Dim Value As String = ""
        Dim Group As String = ""

        ds = _App.ApplicationConfigItems

        With InputItem
            .Title = _App.Version.AppTitle
            .HeaderText = "Anwendungskonfiguration laden"
            .Caption = "Bitte wählen Sie eine Anwendungskonfiguration aus."

        End With

        With InputItem.ComboBox
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Items.Clear()
            ' A placeholder entry with Tag 0 heads the list and is preselected, so confirming
            ' without a choice ends the routine at the ID check below.
            lvi = New ListViewItem
            With lvi
                .Text = "- keine Auswahl -"
                .Tag = 0
            End With
            .Items.Add(lvi)
            For Each r As DataRow In ds.Tables(0).Rows
                lvi1 = New ListViewItem
                With lvi1
                    .Text = NZ(r.Item("Bezeichnung"), "")
                    ' Each entry carries its ID_Config in Tag; DisplayMember and ValueMember point
                    ' at the ListViewItem's Text and Tag properties.
                    .Tag = NZ(r.Item("ID_Config"), 0)
                End With
                .Items.Add(lvi1)
            Next
            .DisplayMember = "Text"
            .ValueMember = "Tag"
            .SelectedItem = lvi

        End With

        If InputItem.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Return False

        lvi1 = InputItem.ComboBox.SelectedItem
        ' A non-numeric Tag stops the routine before the Integer assignment, and Tag 0 (the
        ' placeholder) stops it on the next check.
        If Not IsNumber(lvi1.Tag) Then Return False
        ID_AppConfig = lvi1.Tag
        If ID_AppConfig = 0 Then Return False

        'DataSet aller Parameter für die ausgewählte Anwendungkonfiguration:
        ds = DataBase.GetDataset("SELECT * FROM tblApplicationConfig WHERE ID_Config=" & ID_AppConfig)

        ShowProperties = New Forms.frmShowProperties
        With ShowProperties
            .IsDescriptionVisible = False
            .Heading = "Eigenschaften der Anwendungskonfiguratuion"
            .Text = _App.Version.AppTitle
            .Size = New System.Drawing.Size(500, 600)
            .ShowInTaskbar = False
            .Owner = Application.System.MainWindow
        End With

        With ShowProperties.PropertyGridEx
            .Items.Clear()
            .Font = _App.Optionen.ViewSettings.ListFont
        End With

        For Each r As DataRow In ds.Tables(0).Rows
            RegistrySection = NZ(r.Item("RegistrySection"), "")
            RegistryKey = NZ(r.Item("RegistryKey"), "")
            RegistryFormName = NZ(r.Item("RegistryFormName"), "")
            ConfigValue = NZ(r.Item("ConfigValue"), "")
            ID_Parameter = NZ(r.Item("ID_Parameter"), 0)
            ID_ConfigType = NZ(r.Item("ID_ConfigType"), 0)

            Select Case ID_ConfigType

                ' Registry entries take the form name as caption if it is set, else the section,
                ' then '.' and the key: section 'Main', form 'frmX' and key 'Width' give
                ' 'frmX.Width', and with both blank the caption is '.Width'.
                Case 1, 2
                    'User-Registry
                    Group = "User-Registry"
                    Caption = ""
                    If RegistrySection.Trim <> "" Then
                        Caption = RegistrySection.Trim
                    End If
                    If RegistryFormName.Trim <> "" Then
                        Caption = RegistryFormName.Trim
                    End If
                    Caption = Caption & "." & RegistryKey
                    Value = ConfigValue.Trim

                Case 3
                    'Datenbank-Parameter
                    Group = "Datenbank-Parameter"
                    ' Database parameters are captioned with the description of their eParameter
                    ' member; when that is blank, the numeric ID is shown.
                    Caption = clsEnums.GetEnumDescription(CType(ID_Parameter, clsEnums.eParameter))
                    If Caption.Trim = "" Then Caption = ID_Parameter
                    Value = ConfigValue.Trim
            End Select


            ' Group decides which grid category the entry is placed under.
            ShowProperties.PropertyGridEx.Items.Add(Caption, Value, True, Group, "", True)


        Next

        With ShowProperties.PropertyGridEx
            .ShowCustomProperties = True 'Damit Kategorien sortiert werden
            .Refresh()
        End With
        ShowProperties.ShowDialog()

        Return True

    End Function

    ''' <summary>
    ''' Lets the user choose the folder stored as the PicturePath parameter. It returns False
    ''' without showing a dialog when tblParameter or its Wert column is missing, and False on
    ''' cancel; otherwise it returns what SetParameter reports.
    ''' </summary>
    Private Function DoWork_SetPicturePathDatabase()
        Dim Filepath As String = ""

        Dim FolderBrowserDlg As FolderBrowserDialog

        Filepath = ""

        If Not _App.NetObjects.Access.ExistTable(DataBase.OLEDBConnection, "tblParameter", DataBase.OLEDBTransaction, False) Then Return False
        If Not _App.NetObjects.Access.ExistField(DataBase.OLEDBConnection, "tblParameter", "Wert", DataBase.OLEDBTransaction) Then Return False

        ' Looks up the current value by the enum's integer ID so the folder dialog can open on the
        ' stored folder when one is set.
        Filepath = NZ(_App.NetObjects.Access.DLookup(DataBase.OLEDBConnection, "Wert", "tblParameter", "ID_Parameter=" & CInt(clsEnums.eParameter.PicturePath), 30, DataBase.OLEDBTransaction, True), "")

        FolderBrowserDlg = New FolderBrowserDialog
        With FolderBrowserDlg
            If Filepath.Trim <> "" Then .SelectedPath = Filepath.Trim
            .ShowNewFolderButton = True
            .Description = "Verzeichnis für Bilder und Dokumente auswählen"
            ' The dialog is owned by the main window; anything but OK ends the routine without
            ' saving.
            If .ShowDialog(_App.System.MainWindow) <> Windows.Forms.DialogResult.OK Then Return False
            Filepath = .SelectedPath
        End With

        Return DataBase.Parameter.SetParameter(clsEnums.eParameter.PicturePath, Filepath)

    End Function

    ''' <summary>
    ''' Empties every table that clsTables lists, after a warning the user must answer Yes to;
    ''' declining returns False. Once started, no cancel is checked, the progress footer names each
    ''' table, and the routine returns True.
    ''' </summary>
    Private Function DoWork_EmptyDB() As Boolean

        Dim clsTables As clsTables

        Dim Tables As List(Of String)
        Dim CountSteps As Integer = 0


        If CancelRequested Then Return True

        If MessageBox.Show("ACHTUNG!" & vbNewLine & vbNewLine & "Durch diese Funktion werden ALLE Daten auf der aktuellen MultiBaseCS Datenbank unwiderruflich gelöscht." &
          vbNewLine & vbNewLine &
          "Möchten Sie trotzdem fortsetzen?",
          Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Hand) <> Windows.Forms.DialogResult.Yes Then Return False

        RaiseEvent LogAction("DoWork_EmptyDB: Start")
        clsTables = New clsTables

        CountSteps = 0
        ' Both table groups are counted first, so the progress maximum equals the number of tables
        ' emptied in the two passes below.
        CountSteps += clsTables.CountDeleteDataTables(True)
        CountSteps += clsTables.CountDeleteDataTables(False)

        SetProgressData("Daten-Tabellen werden geleert... Bitte warten...", 0, CountSteps, 0)
        System.Windows.Forms.Application.DoEvents()
        If Not Progress Is Nothing Then
            Progress.FooterText = ""
            Progress.IsShowFooterText = True
        End If

        ' Tables from DeleteDataTables(True) are emptied in a full pass before those from
        ' DeleteDataTables(False).
        Tables = clsTables.DeleteDataTables(True)

        For Each TableName As String In Tables
            If Not Progress Is Nothing Then
                ' The footer names the table being emptied; DoEvents repaints the dialog between
                ' blocking deletes.
                Progress.FooterText = TableName & " wird geleert"
                System.Windows.Forms.Application.DoEvents()
            End If
            ' Each table is emptied through DeleteRows inside the current transaction, followed by
            ' one progress step, matching the counts taken above.
            Application.NetObjects.Access.DeleteRows(DataBase.OLEDBConnection, TableName, "", 1000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Nothing, False, True, False)
            PerfomProgressStep()
        Next

        Tables = clsTables.DeleteDataTables(False)

        For Each TableName As String In Tables
            If Not Progress Is Nothing Then
                Progress.FooterText = TableName & " wird geleert"
                System.Windows.Forms.Application.DoEvents()
            End If
            ' Second pass, identical to the first but over the other table group.
            Application.NetObjects.Access.DeleteRows(DataBase.OLEDBConnection, TableName, "", 1000, DataBase.CommandTimeOut, DataBase.OLEDBTransaction, Nothing, False, True, False)
            PerfomProgressStep()
        Next
        RaiseEvent LogAction("DoWork_EmptyDB: Fertiggestellt")
        Return True
    End Function

#End Region

End Class
