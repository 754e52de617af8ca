' Checks the ribbon commands of the group, places and regions pages in a running main window
' against the rows they leave in the database. Each test starts the program with
' Part003NavigationTests.Start, opens a module through Menu_Clicked, and closes and disposes the
' window in Finally. Dialogs opened by a command are answered from timers made by Answer, which
' hand the topmost visible modal form to a handler. ClickYes confirms question boxes by searching
' all nested controls through AllControls. Field and CallPrivate reach controls by name and
' non-public handlers by reflection, so renaming such a control or handler breaks these tests.
Imports System.Reflection
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports Npgsql

''' <summary>Part 003: the main window's ribbon tabs of the Gruppenansicht, Orte and Regionen pages, whose commands run the page's jobs.</summary>
Public Class Part003RibbonPlacesTests

    Private Shared Function Scalar(Cs As String, Sql As String, ParamArray Values() As Object) As Object
        Using c As New NpgsqlConnection(Cs)
            c.Open()
            Using cmd As New NpgsqlCommand(Sql, c)
                For i = 0 To Values.Length - 1 : cmd.Parameters.AddWithValue("p" & i, Values(i)) : Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Finds a control by name anywhere below Owner and casts the first match to T. A missing name
    ''' throws at (0), and a control of another type throws an invalid cast.
    ''' </summary>
    Private Shared Function Field(Of T As Control)(Owner As Control, Name As String) As T
        Return CType(Owner.Controls.Find(Name, True)(0), T)
    End Function

    ''' <summary>
    ''' Invokes a non-public instance method by name. An unknown name leaves GetMethod with Nothing,
    ''' so Invoke fails. An exception inside the method arrives wrapped in a
    ''' TargetInvocationException.
    ''' </summary>
    Private Shared Sub CallPrivate(Owner As Object, Name As String, ParamArray Args() As Object)
        Owner.GetType.GetMethod(Name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Owner, Args)
    End Sub

    ''' <summary>A timer that hands each modal dialog opened while it runs to Handle (its type name is noted in Seen).</summary>
    Private Shared Function Answer(Seen As List(Of String), Handle As Action(Of Form)) As Timer
        ' Ticks every 200 ms on the UI thread, inside the message loop of whichever modal dialog
        ' is open.
        Dim T As New Timer With {.Interval = 200}
        AddHandler T.Tick, Sub()
                               ' LastOrDefault takes the most recently opened visible modal form,
                               ' so a dialog opened from another dialog is answered before its
                               ' owner.
                               Dim f = System.Windows.Forms.Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                               If f Is Nothing Then Exit Sub
                               ' The timer pauses while Handle runs, because Handle may open a
                               ' nested modal dialog whose message loop would tick this timer and
                               ' hand the same form in again. It restarts once Handle returns.
                               T.Stop()
                               ' Seen records each dialog's type and caption for the failure
                               ' messages.
                               Seen.Add(f.GetType.Name & ": " & f.Text)
                               Handle(f)
                               T.Start()
                           End Sub
        T.Start()
        Return T
    End Function

    ''' <summary>Answers a question dialog, whichever form it takes (message box or task dialog stand-in), with its Yes (or OK) button.</summary>
    Private Shared Sub ClickYes(f As Form)
        Dim Buttons = AllControls(f).OfType(Of ButtonBase).Where(Function(b) b.Visible).ToList
        ' Preference order: a Button with DialogResult Yes, then a button captioned Yes or Ja
        ' (ampersands removed, case ignored), then a Button with DialogResult OK, then one
        ' captioned OK. For example, a box whose Ja and Nein buttons set no DialogResult is
        ' answered by the caption Ja.
        Dim Yes = Buttons.FirstOrDefault(Function(b) TypeOf b Is Button AndAlso CType(b, Button).DialogResult = DialogResult.Yes)
        If Yes Is Nothing Then Yes = Buttons.FirstOrDefault(Function(b) {"YES", "JA"}.Contains(b.Text.Replace("&", "").Trim.ToUpper))
        If Yes Is Nothing Then Yes = Buttons.FirstOrDefault(Function(b) TypeOf b Is Button AndAlso CType(b, Button).DialogResult = DialogResult.OK)
        If Yes Is Nothing Then Yes = Buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "").Trim.ToUpper = "OK")
        If Yes IsNot Nothing Then
            ' A ButtonBase that is not a Button has no PerformClick, so its protected OnClick is
            ' invoked by reflection to raise Click.
            If TypeOf Yes Is Button Then CType(Yes, Button).PerformClick() Else Yes.GetType.GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Yes, {EventArgs.Empty})
        Else
            ' With no matching button, setting DialogResult to Yes closes the modal form.
            f.DialogResult = DialogResult.Yes
        End If
    End Sub

    ''' <summary>
    ''' Yields controls depth first, each control before its children, through nested iterators.
    ''' </summary>
    Private Shared Iterator Function AllControls(Owner As Control) As IEnumerable(Of Control)
        For Each c As Control In Owner.Controls
            Yield c
            For Each s In AllControls(c) : Yield s : Next
        Next
    End Function

    ' Job: the Gruppenansicht tab's save command stores the group's changed head data (date) in its observations.
    <Fact>
    Public Sub Gruppe_SaveCommand_StoresGroup()
        ' The culture is switched after Start and restored in Finally, so "01.05.2024" is read as
        ' 1 May 2024.
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            ' The LIMIT 1 queries below pick an observer and a place from these seeded rows.
            Part003NavigationTests.SaveObservations(Main, Cs, 1)   ' species 1001, observer and place
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Gruppenansicht)
            Dim Page = Assert.IsType(Of ctlGruppe)(Main.Page)
            Assert.Equal("Gruppenansicht", Main.Ribbon.Pages.Single(Function(p) p.Visible).Text)
            Dim G = Field(Of Gruppenbeobachtung)(Page, "Gruppenbeobachtung")

            ' The new-group command puts the page into new-group mode before the head fields are
            ' filled.
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Gruppe_NeueGruppe))
            Assert.True(Page.Group_IsNew)
            Field(Of NORNERIO.Standard.Controls.FilterTextBox)(G, "txtBeobachter").Value = Scalar(Cs, "SELECT GUID_Beobachter::text FROM tblBeobachter LIMIT 1").ToString
            Field(Of NORNERIO.Standard.Controls.Eingabe)(G, "txtDatum").Value = "01.05.2024"
            Page.Set_GUID_Ort(Scalar(Cs, "SELECT GUID_Ort::text FROM tblGeometrie LIMIT 1").ToString)
            ' Must return True before the dialog below takes G.BeobachtungGroupBasis as its base.
            Assert.True(G.WriteDataToBeobachtung)
            ' One species of the group, through its observation dialog (set up as ctlGruppe.Beobachtung_AddNew does).
            Using Dlg As New DevEx.frmEditGruppenbeobachtung
                Dlg.Application = Page.Application
                Dlg.InitControl()
                Dlg.BeobachtungGroupBasis = G.BeobachtungGroupBasis
                Dlg.New_ID_Kategorie = eKategorie.Amphibien_Reptilien
                Dlg.GUID_Daten = ""
                ' The dialog is never shown. Its private LoadData, called with False, and its
                ' private OK handler are run by reflection instead.
                CallPrivate(Dlg, "LoadData", False)
                Field(Of NORNERIO.Standard.Controls.FilterTextBox)(Dlg, "txtArt").Value = "1001"
                CallPrivate(Dlg, "FormFooter_OKButtonClick")
                Assert.Equal(DialogResult.OK, Dlg.DialogResult)
            End Using
            ' After the refresh, GUID_Group names the group that the dialog stored.
            Page.RefreshData()
            Dim Group = Guid.Parse(Page.GUID_Group)

            ' Changing the date from 1 to 3 May and saving must update the existing row. The
            ' checks expect Datum 2024-05-03 and exactly one row for the group.
            Field(Of NORNERIO.Standard.Controls.Eingabe)(G, "txtDatum").Value = "03.05.2024"
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Gruppe_SaveData))

            Assert.Equal(New DateTime(2024, 5, 3), CDate(Scalar(Cs, "SELECT Datum FROM tblDaten WHERE GUID_Group = @p0", Group)).Date)
            Assert.Equal(1L, CLng(Scalar(Cs, "SELECT COUNT(*) FROM tblDaten WHERE GUID_Group = @p0", Group)))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the Orte tab's new-place command stores the place entered in its dialog; its delete command deletes the selected
    ' place once the question is answered yes.
    <Fact>
    Public Sub Orte_NewAndDeleteCommands_AddAndDeletePlace()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Seen As New List(Of String)
        Dim Answering As Timer = Nothing
        Try
            Main.Show()
            Main.Application.User.UserGroup = eUserGroup.DatenbankAdmin_4   ' a guest may edit no place
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_OrteGebiete)
            Dim Page = Assert.IsType(Of ctlOrteUndGebiete)(Main.Page)
            Assert.Equal("Orte", Main.Ribbon.Pages.Single(Function(p) p.Visible).Text)
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Orte_DisplayType_Tree))
            Assert.Equal(eOrteDisplayType.Tree, Page.DisplayType)

            ' The handler types the place name and confirms through the private OK handler. Any
            ' other modal form, such as the delete question, gets ClickYes.
            Answering = Answer(Seen, Sub(f)
                                         If TypeOf f Is frmEditOrt Then
                                             Field(Of NORNERIO.Standard.Controls.Eingabe)(f, "txtOrtsbezeichnung").Value = "Teich am Wald"
                                             CallPrivate(f, "FormFooter_OKButtonClick")
                                         Else
                                             ClickYes(f)
                                         End If
                                     End Sub)
            ' The command returns once its modal dialog has closed. The place is then looked up by
            ' name among rows with Flag_Deleted 0.
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Orte_NeuerOrt))
            Dim Place = Scalar(Cs, "SELECT GUID_Ort::text FROM tblGeometrie WHERE Ortsbezeichnung = 'Teich am Wald' AND Flag_Deleted = 0")
            Assert.True(Place IsNot Nothing, String.Join("; ", Seen))

            Page.SelectOrt(Place.ToString)
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Orte_Delete), String.Join("; ", Seen))
            ' Only rows with Flag_Deleted 0 are counted, so the check holds whether the row was
            ' removed or flagged.
            Assert.Equal(0L, CLng(Scalar(Cs, "SELECT COUNT(*) FROM tblGeometrie WHERE GUID_Ort = @p0 AND Flag_Deleted = 0", Guid.Parse(Place.ToString))))
            Console.WriteLine("Orte dialogs: " & String.Join("; ", Seen))
        Finally
            Answering?.Stop()
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: a new place from the Orte tab, located with the Koordinaten-Assistent (UTM 33 of 13.42 E / 52.53 N),
    ' stores the raster its tolerance calls for: the assistant's "genau (bis 100m)" the quadrant and five digits of TK25
    ' and LAEA raster, "Raster (Quadrant)" one digit, "Raster (MTB)" the MTB alone.
    <Fact>
    Public Sub Orte_NewPlaceFromCoordinateWizard_StoresRasterOfItsTolerance()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Seen As New List(Of String)
        Dim Answering As Timer = Nothing
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Main.Show()
            Main.Application.User.UserGroup = eUserGroup.DatenbankAdmin_4
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_OrteGebiete)
            ' One place per tolerance, named Teich plus the enum's number so the final queries can
            ' tell the three apart.
            For Each Toleranz In {eToleranz.genau_bis_100_m, eToleranz.Raster_Quadrant, eToleranz.Raster_MTB}
                ' A new answering timer each round. It is stopped after the command returns, so a
                ' later round's forms never reach this handler.
                Answering = Answer(Seen, Sub(f)
                                             If TypeOf f IsNot frmEditOrt Then ClickYes(f) : Return
                                             Field(Of NORNERIO.Standard.Controls.Eingabe)(f, "txtOrtsbezeichnung").Value = "Teich " & CInt(Toleranz)
                                             ' While the place dialog is open, an inner timer
                                             ' answers the coordinate wizard: first input tab,
                                             ' EPSG 25833 (ETRS89 / UTM zone 33N), easting 392821,
                                             ' northing 5821162, then Finish.
                                             Dim Wizard = Answer(Seen, Sub(k)
                                                                           If TypeOf k IsNot NORNERIO.MultiBaseCS.UserControls.DevEx.frmKoordinaten Then ClickYes(k) : Return
                                                                           Field(Of DevExpress.XtraBars.Navigation.TabPane)(k, "TabEingabeart").SelectedPageIndex = 0
                                                                           Field(Of NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG)(k, "cboEPSG1").EPSG = 25833
                                                                           Field(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(k, "txtRechtswert").Value = "392821"
                                                                           Field(Of NORNERIO.Standard.Controls.DevEx.Eingabe)(k, "txtHochwert").Value = "5821162"
                                                                           Field(Of DevExpress.XtraWizard.WizardControl)(k, "WizardControl").PerformFinishClick()
                                                                       End Sub)
                                             ' The wizard button is a private field of frmEditOrt.
                                             ' Clicking it opens the wizard modally while the
                                             ' outer timer is paused inside this handler, so only
                                             ' the inner timer answers the wizard.
                                             CType(GetType(frmEditOrt).GetField("_btnKoordinatenAssistent", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f), ComponentFactory.Krypton.Ribbon.KryptonRibbonGroupButton).PerformClick()
                                             ' The inner timer stops once the wizard has closed,
                                             ' so it picks up no later form. The tolerance is set
                                             ' only after the coordinates came back.
                                             Wizard.Stop()
                                             Field(Of NORNERIO.Standard.Controls.FilterTextBox)(f, "txtToleranz").Value = Toleranz
                                             CallPrivate(f, "FormFooter_OKButtonClick")
                                         End Sub)
                Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Orte_NeuerOrt))
                Answering.Stop()
            Next
            ' Reads each place as one text "MTB / MTBQ / Raster / LAEARaster", with "-" for a null
            ' quadrant or a null or empty raster. For example, the Raster_MTB place yields "3446 /
            ' - / - / -".
            Dim Stored = Function(t As eToleranz) Scalar(Cs, "SELECT concat(MTB, ' / ', coalesce(MTBQ::text, '-'), ' / ', coalesce(nullif(Raster, ''), '-'), ' / ', coalesce(nullif(LAEARaster, ''), '-')) FROM tblGeometrie WHERE Ortsbezeichnung = @p0 AND Flag_Deleted = 0", "Teich " & CInt(t))
            ' Nothing here means the place was never stored, and Seen then shows which dialogs
            ' appeared.
            Assert.True(Stored(eToleranz.genau_bis_100_m) IsNot Nothing, String.Join("; ", Seen))
            ' All three places share MTB 3446. Quadrant 4 stays for the first two, while the
            ' rasters shrink from 41331 and 32114 to the single digits 4 and 3, and to none for
            ' MTB.
            Assert.Equal("3446 / 4 / 41331 / 32114", Stored(eToleranz.genau_bis_100_m))
            Assert.Equal("3446 / 4 / 4 / 3", Stored(eToleranz.Raster_Quadrant))
            Assert.Equal("3446 / - / - / -", Stored(eToleranz.Raster_MTB))
        Finally
            Answering?.Stop()
            Threading.Thread.CurrentThread.CurrentCulture = Culture
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the Regionen tab's new-region command stores the spatial unit entered in its dialog; its delete command deletes
    ' the selected unit.
    <Fact>
    Public Sub Regionen_NewAndDeleteCommands_AddAndDeleteRegion()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Seen As New List(Of String)
        Dim Answering As Timer = Nothing
        Try
            Main.Show()
            Main.Application.User.UserGroup = eUserGroup.DatenbankAdmin_4
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Regionen)
            Dim Page = Assert.IsType(Of ctlRegionen)(Main.Page)
            Assert.Equal("Regionen", Main.Ribbon.Pages.Single(Function(p) p.Visible).Text)

            ' The region dialog gets its name and is confirmed through the private OK handler.
            ' Other modal forms, such as a delete question, get ClickYes.
            Answering = Answer(Seen, Sub(f)
                                         If TypeOf f Is frmEditRegion Then
                                             Field(Of NORNERIO.Standard.Controls.Eingabe)(f, "txtRegion").Value = "Landkreis Test"
                                             CallPrivate(f, "FormFooter_OKButtonClick")
                                         Else
                                             ClickYes(f)
                                         End If
                                     End Sub)
            ' The new region is looked up by name among rows with Flag_Deleted 0 after the command
            ' returns.
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Regionen_NeueRegion))
            Dim Region = Scalar(Cs, "SELECT GUID_Region::text FROM tblRegionen WHERE Region = 'Landkreis Test' AND Flag_Deleted = 0")
            Assert.True(Region IsNot Nothing, String.Join("; ", Seen))

            Page.SelectRegion(Region.ToString)
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Regionen_Delete), String.Join("; ", Seen))
            ' Counts only rows with Flag_Deleted 0, so the check holds whether the row was removed
            ' or flagged.
            Assert.Equal(0L, CLng(Scalar(Cs, "SELECT COUNT(*) FROM tblRegionen WHERE GUID_Region = @p0 AND Flag_Deleted = 0", Guid.Parse(Region.ToString))))
        Finally
            Answering?.Stop()
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

    ' Job: the Regionen tab's search command lists the spatial units; after a search term is typed there (the form's
    ' timer filters the list), the unit picked is selected on the page.
    <Fact>
    Public Sub Regionen_SearchCommand_SelectsFoundRegion()
        Dim Cs As String = ""
        Dim Main = Part003NavigationTests.Start(Cs)
        Dim Seen As New List(Of String)
        Dim Answering As Timer = Nothing
        ' Listed starts at -1, so a search dialog that was never answered fails the count check.
        Dim Region = Guid.NewGuid, Listed = -1
        Try
            ' Inserts the region with a fixed GUID_Parent through Scalar and ignores the result.
            Scalar(Cs, "INSERT INTO tblRegionen (GUID_Region, GUID_Parent, Region, Kuerzel, ID_Regiontyp, Flag_Group, Flag_Valid, Flag_Visible, Flag_Deleted) VALUES (@p0, @p1, 'Landkreis Suchtest', 'LST', 5, 0, 1, 1, 0)", Region, New Guid("E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685"))
            Main.Show()
            Main.Menu_Clicked(eMenuConstants.cMenu_Modulauswahl_Regionen)
            Dim Page = Assert.IsType(Of ctlRegionen)(Main.Page)
            Answering = Answer(Seen, Sub(f)
                                         Field(Of Control)(f, "txtSuchbegriff").Text = "Suchtest"
                                         ' DoEvents for one second keeps the UI thread handling
                                         ' messages while the handler waits, which a sleep would
                                         ' block.
                                         Dim Until = Now.AddSeconds(1)
                                         While Now < Until : System.Windows.Forms.Application.DoEvents() : End While
                                         ' DataGridView is a non-public property. Held as Object,
                                         ' it is used late bound, so RowCount and SelectRow are
                                         ' resolved at run time.
                                         Dim View As Object = f.GetType.GetProperty("DataGridView", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)
                                         Listed = View.RowCount
                                         ' With exactly one match, row 0 is the inserted region.
                                         ' The private OKButtonClick confirms it, and the page
                                         ' must then report its GUID as GUID_SelectedRegion.
                                         View.SelectRow(0)
                                         CallPrivate(f, "OKButtonClick")
                                     End Sub)
            Assert.True(Main.RunRibbonCommand(eMenuConstants.cMenu_Regionen_Suchen))
            Assert.Equal(1, Listed)
            Assert.Equal(Region, Guid.Parse(Page.GUID_SelectedRegion))
        Finally
            Answering?.Stop()
            Main.Close()
            Main.Dispose()
        End Try
    End Sub

End Class
