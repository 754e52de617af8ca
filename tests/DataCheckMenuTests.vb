Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Forms

''' <summary>The data check (Import › Datenprüfung) shows its errors on the Auswertung page.</summary>
Public Class DataCheckMenuTests

    ''' <summary>Part003NavigationTests' Start (main window on a new database) and SaveObservations (saved through the Eingabe page).</summary>
    Private Shared Function Navigation(Name As String, Args() As Object) As Object
        Return GetType(Part003NavigationTests).GetMethod(Name, Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).Invoke(Nothing, Args)
    End Function

    ' Job: on a new database every observation saved through the Eingabe page is flagged (its Genauigkeit (Anzahl)
    ' is in no tblUserRefList row with ID_UF=64); Import › Datenprüfung (wizard shown, Finish with its defaults)
    ' shows the errors in the Auswertung page's grid, also where the grid holds the column layout another analysis
    ' stored, and the tab's "details" command switches to one row per error with the "Fehlertyp" list.
    <Fact>
    Public Sub CheckDatabase_NewDatabase_ErrorsShownInGridAndTypeList()
        Dim Args As Object() = {""}
        Dim Main = CType(Navigation("Start", Args), frmMain)
        Dim Layout As String = Nothing
        Try
            Main.Show()
            Dim Saved = CType(Navigation("SaveObservations", {Main, Args(0), 2}), List(Of String))
            Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Modulauswahl_Auswertung)
            Dim Page = Assert.IsType(Of ctlAnalysis)(Main.Page)
            Page.IsShowJoinedData = True
            ' the layout the wolf analysis (Nachweisarten) leaves for the page's first grid
            Layout = Page.Application.NetObjects.Registry.Get34uFormSetting(Page.Application.Version.AppTitle, "Forms.ctlAnalysis", "Columns_0", "")
            Page.Application.NetObjects.Registry.Save34uFormSetting(Page.Application.Version.AppTitle, "Forms.ctlAnalysis", "Columns_0", "NACHWEISART|C1|C2|C3|NICHTBEWERTET|FALSCH|SUMME")
            Using Answer As New Timer With {.Interval = 200}
                AddHandler Answer.Tick, Sub()
                                            Dim f = Application.OpenForms.OfType(Of NORNERIO.MultiBaseCS.Assistents.frmAssiCheckMBCS).FirstOrDefault(Function(x) x.Visible)
                                            If f Is Nothing Then Exit Sub
                                            Answer.Stop()
                                            CType(f.Controls.Find("WizardControl", True)(0), Syncfusion.Windows.Forms.Tools.WizardControl).DoFinish()
                                        End Sub
                Answer.Start()
                Main.Menu_Clicked(clsEnums.eMenuConstants.cMenu_Import_CheckDataBase)
            End Using
            Assert.Contains("KeyValue", Page.GridGroupingControl.TableDescriptor.VisibleColumns.Select(Function(c) c.Name))
            Assert.True(Main.RunRibbonCommand(clsEnums.eMenuConstants.cMenu_Auswertung_Pruefung_ShowDetails))
            Dim Keys = Page.ErrorsTable.Rows.Cast(Of DataRow).Where(Function(r) CStr(r("ErrorFieldName")) = "ID_GenauigkeitAnzahl").Select(Function(r) CStr(r("KeyValue")).ToLower).ToList
            Assert.Contains(Saved(0).ToLower, Keys)
            Assert.Contains(Saved(1).ToLower, Keys)
            Assert.Contains("ErrorFieldName", Page.GridGroupingControl.TableDescriptor.VisibleColumns.Select(Function(c) c.Name))
            Assert.True(CType(Page.Controls.Find("txtFilterHeader", True)(0), NORNERIO.Standard.Controls.Eingabe).CountItems > 1)
        Finally
            Dim Page = TryCast(Main.Page, ctlAnalysis)
            If Page IsNot Nothing Then
                Page.IsShowJoinedData = True
                If Layout IsNot Nothing Then Page.Application.NetObjects.Registry.Save34uFormSetting(Page.Application.Version.AppTitle, "Forms.ctlAnalysis", "Columns_0", Layout)
            End If
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
