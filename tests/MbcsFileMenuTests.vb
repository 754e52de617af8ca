Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms
Imports Npgsql

''' <summary>The MultiBaseCS file (.mbce) through the main window's Export and Import menus.</summary>
Public Class MbcsFileMenuTests

    Private Shared Sub Execute(Cs As String, Sql As String, ParamArray Values() As Object)
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Shared Function Wizard(f As Form) As NORNERIO.Standard.Controls.DevEx.WizardEx
        Return CType(f.Controls.Find("WizardControl", True)(0), NORNERIO.Standard.Controls.DevEx.WizardEx)
    End Function

    ''' <summary>Next until the page that offers Finish, then Finish (as the user clicks them).</summary>
    Friend Shared Sub Finish(f As Form)
        Dim W = Wizard(f)
        For i = 1 To 20
            If W.SelectedPage.AllowFinish Then Exit For
            W.PerformNextClick()
        Next
        W.PerformFinishClick()
    End Sub

    ''' <summary>Runs a job and answers each modal window it opens once: Mono's file dialog gets FileName and Open, a wizard
    ''' goes to OnWizard (closed afterwards if still open), a message its Ja, the import summary its "Import übernehmen", else it is closed. Returns the windows seen (type, title, text).</summary>
    Private Shared Function Answering(FileName As String, OnWizard As Action(Of Form), Job As Action) As List(Of String)
        Dim Seen As New List(Of String)
        Dim Done As New HashSet(Of Form)
        Dim Flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim Answer As New Timer With {.Interval = 200}
        AddHandler Answer.Tick, Sub()
                                    Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible AndAlso Not Done.Contains(x))
                                    If f Is Nothing Then Exit Sub
                                    Done.Add(f)
                                    Seen.Add(f.GetType.Name & ": " & f.Text & " " & TryCast(f, NORNERIO.Standard.Controls.DevEx.frmTaskDialog)?.Hauptanweisung & CStr(f.GetType.GetField("msgbox_text", Flags)?.GetValue(f)))
                                    Dim Owner = f.GetType.GetField("owner", Flags)?.GetValue(f)
                                    f.BeginInvoke(Sub()
                                                      If TypeOf Owner Is FileDialog Then
                                                          TestDb.OpenInFileDialog(Owner, FileName)
                                                      ElseIf f.Controls.Find("WizardControl", True).Length > 0 Then
                                                          OnWizard(f)
                                                          If f.Visible Then f.AutoValidate = AutoValidate.Disable : f.Close()
                                                      Else
                                                          Dim Yes = Descendants(f).OfType(Of Button).FirstOrDefault(Function(b) b.Text = "&Ja" OrElse b.Text = "Import übernehmen")
                                                          If Yes IsNot Nothing Then Yes.PerformClick() Else f.Close()
                                                      End If
                                                  End Sub)
                                End Sub
        Try
            Answer.Start()
            Job()
        Finally
            Answer.Dispose()
        End Try
        Return Seen
    End Function

    Private Shared Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    Private Shared Sub ClickMenu(Main As frmMain, Menu As String, Item As eMenuConstants)
        Main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem).First(Function(m) m.Text = Menu).DropDownItems.OfType(Of ToolStripMenuItem).First(Function(m) m.Name = Item.ToString).PerformClick()
    End Sub

    ''' <summary>A program on a new database with one observation saved through the Eingabe page; Herkunft (if given) is its origin.</summary>
    Private Shared Function StartWithObservation(ByRef Cs As String, ByRef GUID_Daten As String, Optional Herkunft As Guid = Nothing) As frmMain
        Dim Main = Part003NavigationTests.Start(Cs)
        Main.Show()
        GUID_Daten = Part003NavigationTests.SaveObservations(Main, Cs, 1)(0)
        If Herkunft <> Guid.Empty Then
            Execute(Cs, "INSERT INTO tblHerkunft (GUID_Herkunft, ID_Herkunft, Herkunft, Flag_Visible, Flag_Deleted) VALUES (@p0, 1, 'Altkartierung', 1, 0); UPDATE tblDaten SET GUID_Herkunft=@p0", Herkunft)
        End If
        Return Main
    End Function

    ''' <summary>An exchange file written by the MBCS export engine from another database (one observation; see StartWithObservation).</summary>
    Private Shared Function ExportedFile(ByRef GUID_Daten As String, Optional Herkunft As Guid = Nothing) As String
        Dim Cs As String = ""
        Dim Main = StartWithObservation(Cs, GUID_Daten, Herkunft)
        Try
            Dim FileName = IO.Path.Combine(IO.Path.GetTempPath(), "mbcsfile_" & Guid.NewGuid.ToString("N") & ".mbce")
            Dim Export As New NORNERIO.MultiBaseCS.Interfaces.clsExport_MBCS_MultiBaseCS(Main.Application) With {.FileName = FileName, .ShowProgress = False, .Properties = New NORNERIO.MultiBaseCS.Interfaces.clsExport_MBCS_MultiBaseCS_Properties}
            Export.GUIDs_Daten.Add(GUID_Daten)
            Assert.True(Export.StartExport() AndAlso Export.DoExport())
            Return FileName
        Finally
            Main.Dispose()
        End Try
    End Function

    ''' <summary>The target program: a new database that holds the species of the exported observation. The Server edition
    ''' starts an import only with its licence database (which holds no licence here) set.</summary>
    Private Shared Function StartTarget(ByRef Cs As String) As frmMain
        Dim Main = Part003NavigationTests.Start(Cs)
        Assert.True(Main.Application.License_DataBase.SetConnectionFromConnectionString("Provider=NPGSQL;" & TestDb.ConnectionString, False))
        Main.Application.License_DataBase.CreateBataBaseStructure()
        Execute(Cs, "INSERT INTO tblArten (ID_Art, GUID_Art, SystemCode, Art_Wissenschaftlich, Art_Deutsch, ID_Kategorie) VALUES (1001, @p0, '1.0.0.1001', 'Hyla arborea', 'Laubfrosch', 1)", Guid.NewGuid)
        Main.Show()
        Return Main
    End Function

    ' Job: Import > "MultiBaseCS-Datei" asks for the file; the wizard is finished and the observation of the
    ' file, exported from another database, arrives.
    <Fact>
    Public Sub ImportMenu_MbcsFile_AsksForTheFileAndImportsIt()
        Dim GUID_Daten As String = "", Cs As String = ""
        Dim FileName = ExportedFile(GUID_Daten)
        Dim Main = StartTarget(Cs)
        Try
            Dim Seen = Answering(FileName, AddressOf Finish, Sub() ClickMenu(Main, "Import", eMenuConstants.cMenu_Import_MBCE))
            Assert.Contains(Seen, Function(s) s.StartsWith("frmAssiImportMBCS"))
            Assert.Equal("1", CStr(Main.Application.Database.DLookup("COUNT(*)", "tblDaten", "GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, Main.Application.Database.OLEDBConnection, ",", True))))
        Finally
            Main.Dispose()
            IO.File.Delete(FileName)
        End Try
    End Sub

    ' Job: Import > "MultiBaseCS-Datei" into a new database with "target must be empty" ticked: the
    ' observation of the file arrives (the import's own record in tblImporte is no data of the target).
    <Fact>
    Public Sub ImportMenu_MbcsFile_TargetMustBeEmpty_ImportsIntoNewDatabase()
        Dim GUID_Daten As String = "", Cs As String = ""
        Dim FileName = ExportedFile(GUID_Daten)
        Dim Main = StartTarget(Cs)
        Dim Registry = Main.Application.NetObjects.Registry, Title = Main.Application.Version.AppTitle
        Dim Last = Registry.Get34uFormSetting(Title, "Assistents.frmAssiImportMBCS", "CheckTargetDBEmpty", "")
        Try
            Dim Seen = Answering(FileName, Sub(f)
                                               CType(f.Controls.Find("chkCheckTargetDBEmpty", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = True
                                               Finish(f)
                                           End Sub, Sub() ClickMenu(Main, "Import", eMenuConstants.cMenu_Import_MBCE))
            Assert.DoesNotContain(Seen, Function(s) s.Contains("nicht leer"))
            Assert.Equal("1", CStr(Main.Application.Database.DLookup("COUNT(*)", "tblDaten", "GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, Main.Application.Database.OLEDBConnection, ",", True))))
        Finally
            Registry.Save34uFormSetting(Title, "Assistents.frmAssiImportMBCS", "CheckTargetDBEmpty", Last)
            Main.Dispose()
            IO.File.Delete(FileName)
        End Try
    End Sub

    ' Job: Export > "MultiBaseCS-Datei" with the file kind the wizard proposes writes an exchange file the
    ' engine opens, holding the observation; ticking XML keeps the file's folder.
    <Fact>
    Public Sub ExportMenu_MbcsFile_ProposedKindIsWritten()
        Dim GUID_Daten As String = "", Cs As String = ""
        Dim Main = StartWithObservation(Cs, GUID_Daten)
        Dim Folder = IO.Path.Combine(IO.Path.GetTempPath(), "mbcsfile_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Dim Written As String = "", AfterXml As String = ""
        ' The wizard proposes the last file name it was finished with; without one, its own proposal.
        Dim Registry = Main.Application.NetObjects.Registry, Title = Main.Application.Version.AppTitle
        Dim LastName = Registry.Get34uFormSetting(Title, "Assistents.frmAssiExportMBCS", "FileName", "")
        Registry.Save34uFormSetting(Title, "Assistents.frmAssiExportMBCS", "FileName", "")
        Try
            Answering("", Sub(f)
                              Dim Field As Object = f.Controls.Find("txtFileName", True)(0)
                              Written = IO.Path.Combine(Folder, "export" & IO.Path.GetExtension(CStr(Field.Value)))
                              Field.Value = Written
                              Dim Xml = CType(f.Controls.Find("optXML", True)(0), DevExpress.XtraEditors.CheckEdit)
                              Xml.Checked = True
                              AfterXml = CObj(f).FileName
                              CType(f.Controls.Find("optMBS", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = True
                              CType(f.Controls.Find("optDataBase", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = True   ' "Gesamte Datenbank" (the default, the Liste page's filter, is not open)
                              Finish(f)
                          End Sub, Sub() ClickMenu(Main, "Export", eMenuConstants.cMenu_Export_MBCE))
            Assert.Equal(IO.Path.Combine(Folder, "export.xml"), AfterXml)
            Using c As New System.Data.SqlServerCe.SqlCeConnection("Data Source=" & Written)
                c.Open()
                Using cmd As New System.Data.SqlServerCe.SqlCeCommand("SELECT COUNT(*) FROM tblDaten", c)
                    Assert.Equal(1, CInt(cmd.ExecuteScalar()))
                End Using
            End Using
        Finally
            Registry.Save34uFormSetting(Title, "Assistents.frmAssiExportMBCS", "FileName", LastName)
            Main.Dispose()
            IO.Directory.Delete(Folder, True)
        End Try
    End Sub

    ' Job: the export wizard's output file field takes a typed name of a file that does not exist yet.
    <Fact>
    Public Sub ExportWizard_TypedNewOutputFile_IsAccepted()
        Dim Main = Part003NavigationTests.Start()
        Dim Valid As Boolean
        Try
            Main.Show()
            Dim Seen = Answering("", Sub(f)
                                         Wizard(f).PerformNextClick()   ' to the file page
                                         Dim Field = f.Controls.Find("txtFileName", True)(0)
                                         CObj(Field).Value = IO.Path.Combine(IO.Path.GetTempPath(), "mbcsfile_" & Guid.NewGuid.ToString("N") & ".mbce")
                                         ' The field's check as the user leaves it.
                                         Dim e As New System.ComponentModel.CancelEventArgs
                                         GetType(NORNERIO.Standard.Controls.DevEx.Eingabe).GetMethod("Editor_Validating", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Field, {Field, e})
                                         Valid = Not e.Cancel
                                     End Sub, Sub() ClickMenu(Main, "Export", eMenuConstants.cMenu_Export_MBCE))
            Assert.True(Valid)
            Assert.DoesNotContain(Seen, Function(s) s.Contains("Ungültige Datei"))
        Finally
            Main.Dispose()
        End Try
    End Sub

    ' Job: the import wizard's "Geänderte Herkunftszuordnung übernehmen" switched off: an observation the target
    ' holds already gets the origin the file gives it back, not the target's replacement of that origin.
    <Fact>
    Public Sub ImportMenu_ChangedHerkunftOff_KeepsTheFilesOrigin()
        Dim GUID_Daten As String = "", Cs As String = ""
        Dim OldOrigin = Guid.NewGuid, NewOrigin = Guid.NewGuid
        Dim FileName = ExportedFile(GUID_Daten, OldOrigin)
        Dim Main = StartTarget(Cs)
        Execute(Cs, "INSERT INTO tblHerkunft (GUID_Herkunft, ID_Herkunft, Herkunft, Flag_Visible, Flag_Deleted) VALUES (@p1, 2, 'Kartierung', 1, 0);" &
                    "INSERT INTO tblHerkunft (GUID_Herkunft, ID_Herkunft, Herkunft, Flag_Visible, Flag_Deleted, GUID_Replace) VALUES (@p0, 1, 'Altkartierung', 1, 1, @p1)", OldOrigin, NewOrigin)
        Dim Origin = Function() Guid.Parse(Main.Application.Database.DLookup("GUID_Herkunft", "tblDaten", "GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(GUID_Daten, Main.Application.Database.OLEDBConnection, ",", True)).ToString)
        Try
            ' The observation arrived once before, its origin replaced as the target has it (the engine's default).
            Dim First As New NORNERIO.MultiBaseCS.Interfaces.clsImport With {.Application = Main.Application, .Type = eImportTypes.MBCS_File, .ShowProgress = False, .ShowImportResultMsgBox = False, .FileName = FileName}
            Assert.True(First.SetImportDataBase())
            Assert.Equal(NORNERIO.MultiBaseCS.Interfaces.clsEnums.eImportResult.Successful, First.StartImport())
            Assert.Equal(NewOrigin, Origin())
            Answering(FileName, Sub(f)
                                    CType(f.Controls.Find("chkChangedBeobachtungen", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = True
                                    CType(f.Controls.Find("chkChangedGUIDHerkunft", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = False
                                    CType(f.Controls.Find("optChangedNewer", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = False
                                    Finish(f)
                                End Sub, Sub() ClickMenu(Main, "Import", eMenuConstants.cMenu_Import_MBCE))
            Assert.Equal(OldOrigin, Origin())
        Finally
            Main.Dispose()
            IO.File.Delete(FileName)
        End Try
    End Sub

End Class
