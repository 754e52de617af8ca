Imports System.Reflection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Faults seen by hand: deletes on PostgreSQL, the place search, the list's edit command,
''' the correction statuses, the list's SQL filter editor and the entry page's delete question.</summary>
Public Class DeleteAndSearchFaultTests

    ''' <summary>Answers the modal windows that open while it runs (Answer gets each one); notes their titles and texts.</summary>
    Private Class Dialogs
        Implements IDisposable
        Private ReadOnly _Timer As New Timer With {.Interval = 200}
        Private ReadOnly _Done As New HashSet(Of Form)
        Public ReadOnly Seen As New List(Of String)
        Public Sub New(Answer As Action(Of Form))
            AddHandler _Timer.Tick, Sub()
                                        Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not _Done.Contains(x))
                                        If f Is Nothing Then Return
                                        _Done.Add(f)
                                        Seen.Add(f.Text & " | " & AllText(f))
                                        f.BeginInvoke(Sub()
                                                          Application.DoEvents()
                                                          Answer(f)
                                                      End Sub)
                                    End Sub
            _Timer.Start()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            _Timer.Dispose()
        End Sub
    End Class

    Private Shared Function AllText(c As Control) As String
        Return String.Join(" | ", c.Controls.Cast(Of Control).Select(Function(x) x.Text & " " & AllText(x)))
    End Function

    Private Shared Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>Clicks the button of a message box or dialog whose text (without the accelerator) is one of Names.</summary>
    Private Shared Sub Click(f As Form, ParamArray Names() As String)
        Dim b = AllControls(f).OfType(Of Button).FirstOrDefault(Function(x) Names.Contains(x.Text.Replace("&", "")))
        If b Is Nothing Then f.Close() Else b.PerformClick()
    End Sub

    ''' <summary>Handles the window messages until the condition holds (a timer's search on a busy machine), at most 30 s.</summary>
    Private Shared Sub PumpUntil(Condition As Func(Of Boolean))
        Dim Until = Now.AddSeconds(30)
        Do Until Condition() OrElse Now > Until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Handles the window messages for a while (timers, BeginInvoke).</summary>
    Private Shared Sub Pump(Milliseconds As Integer)
        Dim Until = Now.AddMilliseconds(Milliseconds)
        Do While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Shared Function NewDatabase(Prefix As String) As String
        Dim Name = Prefix & Guid.NewGuid.ToString("N").Substring(0, 8)
        Using c As New NpgsqlConnection(TestDb.ConnectionString)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & Name & " TEMPLATE " & TestDb.ProjectTemplate, c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Dim Cs = New NpgsqlConnectionStringBuilder(TestDb.ConnectionString) With {.Database = Name}.ConnectionString
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand("CREATE TABLE IF NOT EXISTS MultiBaseCS (ID INT)", c) : cmd.ExecuteNonQuery() : End Using
        End Using
        Return Cs
    End Function

    ''' <summary>A session on a new database with its tables (as the program's start makes them).</summary>
    Private Shared Function NewSession(ByRef Cs As String) As clsApplication
        Cs = NewDatabase("mbcs_search_")
        Dim App As New clsApplication
        Dim ErrorMsg As String = ""
        App.Database.ConnectDataBaseConnectionString("Provider=NPGSQL;" & Cs, ErrorMsg, False, True, True)
        Assert.True(App.Database.Version.UpdateDataBase(False, ErrorMsg, False), ErrorMsg)
        Return App
    End Function

    ''' <summary>Starts the program as the README says (admin INI, no splash, no connection dialog) on a new database.</summary>
    Private Shared Function StartMain(ByRef Cs As String) As frmMain
        Cs = NewDatabase("mbcs_delete_")
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath, "mbcs_deletefiles_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(Folder)
        IO.File.WriteAllText(IO.Path.Combine(Folder, "MultiBaseCS_Admin.ini"), "[Default]" & vbCrLf & "Verbindung Datenbank=Provider=NPGSQL;" & Cs & vbCrLf)
        Dim Flags = {"NoSplashScreen", "NoDataBaseConnectionDialog"}
        Using Key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("Software\MultiBaseCS")
            Dim Saved = Flags.Select(Function(f) Key.GetValue(f)).ToList
            Try
                For Each f In Flags : Key.SetValue(f, "True") : Next
                Dim App As New clsApplication
                App.Version.AppPath = Folder
                Return clsStart.StartSession(App)
            Finally
                For i = 0 To Flags.Length - 1
                    If Saved(i) Is Nothing Then Key.DeleteValue(Flags(i), False) Else Key.SetValue(Flags(i), Saved(i))
                Next
                IO.Directory.Delete(Folder, True)
            End Try
        End Using
    End Function

    Private Shared Sub Sql(Cs As String, Text As String, ParamArray Values() As Object)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Text, c)
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function Scalar(Cs As String, Text As String, ParamArray Values() As Object) As Object
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Text, c)
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                Return cmd.ExecuteScalar
            End Using
        End Using
    End Function

    ''' <summary>The Liste page of a main window on a new database with one observation (ID_AddIn 0, as clsBeobachtung stores it).</summary>
    Private Shared Function OpenListe(ByRef Main As frmMain, ByRef Cs As String, Daten As Guid, Optional Table As String = "tblDaten") As ctlListe
        Main = StartMain(Cs)
        Main.Show()
        Sql(Cs, "INSERT INTO " & Table & " (GUID_Daten, ID_Art, Datum, ID_AddIn) VALUES (@p0, 1, '2024-04-12', 0)", Daten)
        Main.ShowModule(ShortcutBar.eModule.Liste)
        Part003ListeTests.CountDone(Assert.IsType(Of ctlListe)(Main.Page))   ' the Liste loads and counts when opened
        Return Assert.IsType(Of ctlListe)(Main.Page)
    End Function

    Private Shared Function Grid(Page As ctlListe) As NORNERIO.Standard.Controls.GridGroupingEx
        Return CType(Page.Controls.Find("Beobachtungen_List", True)(0).Controls.Find("GridGroupingControl", True)(0), NORNERIO.Standard.Controls.GridGroupingEx)
    End Function

    ' Job: Liste, Papierkorb, an observation deleted for good on PostgreSQL: it is gone and recorded in
    ' tblDeletedRecords as not yet sent (Flag_InService 0, a smallint).
    <Fact>
    Public Sub Papierkorb_DeleteForGood_RecordsDeletedGUID()
        Dim Main As frmMain = Nothing, Cs As String = Nothing, Daten = Guid.NewGuid
        Dim Page = OpenListe(Main, Cs, Daten, "tblTrash")
        Try
            Assert.True(Page.SetFilter(clsBeobachtungenList.eFilterModus.Papierkorb, "", NoMessage:=True))
            Dim L = CType(Page.Controls.Find("Beobachtungen_List", True)(0), Beobachtungen_List)
            Assert.Equal(1, Grid(Page).Table.Records.Count)
            Grid(Page).Table.Records(0).SetSelected(True)
            Using D As New Dialogs(Sub(f) Click(f, "Ja", "Yes", "OK"))
                L.DeleteSelected()
                Pump(500)
            End Using
            Assert.Equal(0L, CLng(Scalar(Cs, "SELECT COUNT(*) FROM tblTrash")))
            Assert.Equal(0, CInt(Scalar(Cs, "SELECT Flag_InService FROM tblDeletedRecords WHERE GUID_DR=@p0", Daten)))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Liste, EintragBearbeiten on one plain observation (ID_AddIn 0) opens the Eingabe page with it.
    <Fact>
    Public Sub Liste_EditItem_PlainObservation_OpensEingabe()
        Dim Main As frmMain = Nothing, Cs As String = Nothing, Daten = Guid.NewGuid
        Dim Page = OpenListe(Main, Cs, Daten)
        Try
            Assert.True(Page.SetFilter(clsBeobachtungenList.eFilterModus.KeinFilter, "", NoMessage:=True))
            Grid(Page).Table.Records(0).SetSelected(True)
            Page.EditItems()
            Dim Eingabe = Assert.IsType(Of ctlEingabe)(Main.Page)
            Assert.True(NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(Daten.ToString, Eingabe.GUID_Daten))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Eingabe, Delete asks "... wirklich löschen?"; "Nein" keeps the observation out of the recycle bin.
    <Fact>
    Public Sub Eingabe_Delete_AsksFirst()
        Dim Cs As String = Nothing
        Dim Main = StartMain(Cs)
        Dim Daten = Guid.NewGuid
        Try
            Main.Show()
            Sql(Cs, "INSERT INTO tblDaten (GUID_Daten, ID_Art, Datum, ID_AddIn) VALUES (@p0, 1, '2024-04-12', 0)", Daten)
            Main.ShowModule(ShortcutBar.eModule.Eingabe)
            Dim Page = Assert.IsType(Of ctlEingabe)(Main.Page)
            Page.GUID_Daten = Daten.ToString
            Using D As New Dialogs(Sub(f) Click(f, "Nein", "No"))
                Page.Beobachtung_Delete()
                Pump(300)
                Assert.Single(D.Seen)
            End Using
            Assert.Equal(0L, CLng(Scalar(Cs, "SELECT COUNT(*) FROM tblTrash")))
            Assert.Equal(1L, CLng(Scalar(Cs, "SELECT COUNT(*) FROM tblDaten")))
        Finally
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: Orte, Suchen: part of a place name typed with the default Suchfeld lists only the matching place;
    ' choosing another Suchfeld filters the list again.
    <Fact>
    Public Sub SearchOrte_TypedText_ListsMatchingPlaces()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        For Each n In {"Teich am Wald 1,5", "Wiese 1,5"}
            Sql(Cs, "INSERT INTO tblGeometrie (GUID_Ort, Ortsbezeichnung, Bemerkung, Flag_Deleted, ID_Verwendung, Flag_Group, Geometrietyp) VALUES (@p0, @p1, 'Wiese', 0, 0, 0, 1)", Guid.NewGuid, n)
        Next
        Using F As New frmSearchOrte(App, "", "")
            F.Show()
            Pump(300)
            Dim Grid = CType(F.GetType.GetProperty("GridGroupingControl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F), NORNERIO.Standard.Controls.GridGroupingEx)
            Dim Suchfeld = CType(F.Controls.Find("cboSuchfeld", True)(0), ComboBox)
            Assert.Equal(2, Grid.Table.Records.Count)
            F.Controls.Find("txtQuery", True)(0).Text = "teich"
            PumpUntil(Function() Grid.Table.Records.Count <> 2)
            Assert.Equal(1, Grid.Table.Records.Count)
            Suchfeld.SelectedItem = "Bemerkung"
            Pump(100)
            Assert.Equal(0, Grid.Table.Records.Count)
            Suchfeld.SelectedItem = "- Alle Felder -"
            Pump(100)
            Assert.Equal(1, Grid.Table.Records.Count)
            ' A German decimal is a number to the numeric columns and text to the others.
            F.Controls.Find("txtQuery", True)(0).Text = "1,5"
            PumpUntil(Function() Grid.Table.Records.Count <> 1)
            Assert.Equal(2, Grid.Table.Records.Count)
        End Using
    End Sub

    ' Job: Korrekturliste, a double click on an entry opens its editor with the status field inside the window;
    ' a changed status is stored.
    <Fact>
    Public Sub Korrekturliste_DoubleClick_StatusInsideEditor_Stored()
        Dim Cs As String = Nothing
        Dim App = NewSession(Cs)
        Dim Eintrag = Guid.NewGuid, Daten = Guid.NewGuid, Inside As Boolean
        Sql(Cs, "INSERT INTO tblDaten (GUID_Daten) VALUES (@p0)", Daten)
        Sql(Cs, "INSERT INTO tblKorrekturElemente (GUID_KorrekturElement, GUID_Daten, ID_Status, KorrekturInfo, Date_Create, ID_Owner) VALUES (@p0, @p1, 0, 'Art prüfen', @p2, 0)", Eintrag, Daten, Now)
        Using Host As New Form, L As New DevEx.KorrekturElemente_List With {.Dock = DockStyle.Fill}
            Host.Controls.Add(L)
            L.Application = App
            Host.Show()
            L.FillGrid(True)
            Using D As New Dialogs(Sub(f)
                                       Dim Status = f.Controls.Find("txtStatus", True).FirstOrDefault
                                       If Status IsNot Nothing Then
                                           Inside = f.ClientRectangle.Contains(f.RectangleToClient(Status.Parent.RectangleToScreen(Status.Bounds)))
                                           CObj(Status).Value = "1"
                                       End If
                                       Click(f, "OK")
                                   End Sub)
                GetType(DevEx.KorrekturElemente_List).GetMethod("GridGroupingControl_CellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(L, {MouseButtons.Left, 0, 0, Nothing})
            End Using
        End Using
        Assert.True(Inside)
        Assert.Equal(1L, CLng(Scalar(Cs, "SELECT ID_Status FROM tblKorrekturElemente WHERE GUID_KorrekturElement=@p0", Eintrag)))
    End Sub

End Class
