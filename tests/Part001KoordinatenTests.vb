Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls

''' <summary>Part 001: frmAssiKoordinaten converts points, TK25 sheets and LAEA cells (shown non-modal).</summary>
<Collection("Part001")>
Public Class Part001KoordinatenTests

    ' Berlin-Mitte, 13.40 E / 52.52 N: TK25 sheet 3446 spans 13°20'-13°30' E, 52°30'-52°36' N (column 46
    ' from 5°50' E, row 34 below 55°06' N), its SW quadrant 13°20'-13°25' E, 52°30'-52°33' N. In EPSG:3035
    ' the point is E 4551697 / N 3273252 (cell 10kmE455N327, centre 13.44983 E / 52.53429 N); in UTM 33
    ' (EPSG:25833) E 391440.03 / N 5820079.67 (both computed by the EPSG guidance note 7-2 formulas).
    Private Const X As Double = 13.4, Y As Double = 52.52

    ''' <summary>Shows the form on one page, lets Setup fill it and presses "Übernehmen".</summary>
    Private Shared Function Finish(Page As String, Setup As Action(Of frmAssiKoordinaten)) As frmAssiKoordinaten
        Dim Frm As New frmAssiKoordinaten
        Frm.Show()
        Application.DoEvents()
        Click(CType(Frm.Controls.Find("ButtonLeiste", True)(0), ButtonLeisteStyle).CheckButton(Page))
        Setup(Frm)
        CType(Frm.Controls.Find("WizardControl", True)(0), Syncfusion.Windows.Forms.Tools.WizardControl).DoFinish()
        Return Frm
    End Function

    Private Shared Sub Click(C As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(C, {EventArgs.Empty})
    End Sub

    Private Shared Function Field(Frm As Form, Name As String) As EingabeStyle
        Return CType(Frm.Controls.Find(Name, True)(0), EingabeStyle)
    End Function

    ' Job: coordinates converted in frmAssiKoordinaten (TK25, LAEA, EPSG).
    <Fact>
    Public Sub Koordinaten_PointToTK25AndLAEA_AndBack()
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            ' Point -> sheet and quadrant, filled in by the form when it is shown with a point.
            Using Frm As New frmAssiKoordinaten With {.xWGS84 = X, .yWGS84 = Y}
                Frm.Show()
                Application.DoEvents()
                Assert.Equal("3446", Field(Frm, "txtTK25MTB").Value)
                Assert.Equal("3", Field(Frm, "cboTK25MTBQ").Value)
            End Using

            ' Sheet and quadrant -> the quadrant's centre.
            Dim Tk = Finish("TK25 Raster", Sub(f)
                                               Field(f, "txtTK25MTB").Value = "3446"
                                               Field(f, "cboTK25MTBQ").Value = "3"
                                           End Sub)
            Assert.Equal(DialogResult.OK, Tk.DialogResult)
            Assert.Equal(frmAssiKoordinaten.Result_frmAssiKoordinaten.Raster, Tk.Result)
            Assert.Equal(3446, Tk.MTB) : Assert.Equal(3, Tk.MTBQ) : Assert.Equal("3", Tk.Raster)
            Assert.InRange(Tk.xWGS84, 13.365, 13.385) : Assert.InRange(Tk.yWGS84, 52.515, 52.535)

            ' Point -> LAEA cell (the point's own code), cell -> its centre through the form.
            Dim P As New clsFundpunkt
            P.SetNewFundpunkt(X, Y, 4326)
            Assert.Equal(10455327, P.LAEA10CellCode)
            Dim La = Finish("LAEA Raster", Sub(f)
                                               Field(f, "txtLAEAValue").Value = "10455327"
                                               CType(f.Controls.Find("optLAEARasterKein", True)(0), RadioButton).Checked = True
                                           End Sub)
            Assert.Equal(DialogResult.OK, La.DialogResult)
            Assert.Equal(13.44983, La.xWGS84, 3) : Assert.Equal(52.53429, La.yWGS84, 3)
            Assert.Equal(3446, La.MTB)

            ' EPSG: UTM 33 -> WGS84, with the sheet and quadrant of the point.
            Dim Utm = Finish("Koordinaten", Sub(f)
                                                CType(f.Controls.Find("cboEPSG1", True)(0), NORNERIO.Standard.GIS.Combo_EPSGStyle).EPSG = 25833
                                                Field(f, "txtRechtswert").Value = "391440,03"
                                                Field(f, "txtHochwert").Value = "5820079,67"
                                            End Sub)
            Assert.Equal(DialogResult.OK, Utm.DialogResult)
            Assert.Equal(X, Utm.xWGS84, 5) : Assert.Equal(Y, Utm.yWGS84, 5)
            Assert.Equal(3446, Utm.MTB) : Assert.Equal(3, Utm.MTBQ)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub

    ' The sheet field's button lists Germany's TK25 sheets with their names (clsRaster's TK25 grid).
    <Fact>
    Public Sub Koordinaten_SheetButton_ListsNamedSheets()
        Using Frm As New frmAssiKoordinaten
            Frm.Show()
            Application.DoEvents()
            Dim Mtb = Field(Frm, "txtTK25MTB")
            Click(Mtb.Controls.Find("btnEingabe", True)(0))
            Dim Texts = CType(Mtb.Controls.Find("cboEingabe", True)(0), ComboBox).Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToList
            Assert.Contains("3446 - Berlin-Mitte", Texts)
            Assert.Contains("0916 - List (Sylt)", Texts)
            Assert.Contains("8727 - Biberkopf", Texts)
            Assert.DoesNotContain(Texts, Function(t) t.StartsWith("1027 "))
        End Using
    End Sub

End Class
