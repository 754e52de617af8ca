' Fills the option pickers of ctlFundpunktanzeige with fixed choices and copies their numeric
' values into the shared _Options object, marking _HasChanged. FillCombos raises _NoToDo while it
' clears and refills the pickers, so the shared ValueChanged handler ignores the change events
' those refills raise, then sets _ControlFilled. txtZeitraum2 also drives txtZeitraum1 to one year
' less. The control's Validating check requires the later years to rise strictly and resets them
' to ten-year steps after repeated failures. Mouse-wheel and visibility handlers scroll GroupPanel
' by hand and give it focus.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.Tables
Imports DotSpatial.Data

Imports GisConverter.KoordinatenTransformationCS.TransformationCS

Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.GisWorks
Imports NORNERIO.Standard.PDF
Imports NORNERIO.Standard.RessourcenFiles

Partial Public Class ctlFundpunktanzeige
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Runs for any of the listed controls and re-reads all of them, not only the sender, so one
    ''' change rewrites every option from the current picker state. Each field is copied only when
    ''' IsNumber accepts its value, so an empty or non-numeric entry leaves the previous option in
    ''' place. txtZeitraum1 raises this event too but is not copied; its year follows from
    ''' txtZeitraum2.
    ''' </summary>
    Private Sub ValueChanged() Handles cboSize1.ValueChanged, cboSize2.ValueChanged, cboSize4.ValueChanged, cboSize16.ValueChanged, cboSize64.ValueChanged, cboSize256.ValueChanged, cboColor1.ValueChanged, cboColor2.ValueChanged, cboColor4.ValueChanged, cboColor16.ValueChanged, cboColor64.ValueChanged, cboColor256.ValueChanged, cboSize0.ValueChanged, cboColor0.ValueChanged, cboColorDiagramm.ValueChanged, txtZeitraum4.ValueChanged, txtZeitraum3.ValueChanged, txtZeitraum2.ValueChanged, txtZeitraum1.ValueChanged, cboColorTKGitter.ValueChanged, cboLineSize.ValueChanged, cboSizeZeitraum0.ValueChanged, cboSizeZeitraum1.ValueChanged, cboSizeZeitraum2.ValueChanged, cboSizeZeitraum3.ValueChanged, cboSizeZeitraum4.ValueChanged, cboColorZeitraum0.ValueChanged, cboColorZeitraum1.ValueChanged, cboColorZeitraum2.ValueChanged, cboColorZeitraum3.ValueChanged, cboColorZeitraum4.ValueChanged
        ' Change events raised while FillCombos refills the pickers end here, so the defaults it
        ' assigns neither set _HasChanged nor overwrite _Options.
        If _NoToDo Then Exit Sub
        ' Set before any copy, so a change counts even when no field passes the numeric test.
        _HasChanged = True

        If IsNumber(cboColorTKGitter.Value) Then
            ' Value holds the number of the enum member passed to AddItem, so CType maps it
            ' straight back to eFundpunkte.
            _Options.TKGitterColor = CType(cboColorTKGitter.Value, eFundpunkte)
        End If
        If IsNumber(cboLineSize.Value) Then
            _Options.TKGitterSize = cboLineSize.Value
        End If

        ' The boundary years come from txtZeitraum2 to txtZeitraum4 and go to Zeitraum_Jahr_1 to
        ' Zeitraum_Jahr_3; Val reads the leading number of the text.
        If IsNumber(txtZeitraum2.Value) Then
            _Options.Zeitraum_Jahr_1 = Val(txtZeitraum2.Value)
        End If
        If IsNumber(txtZeitraum3.Value) Then
            _Options.Zeitraum_Jahr_2 = Val(txtZeitraum3.Value)
        End If
        If IsNumber(txtZeitraum4.Value) Then
            _Options.Zeitraum_Jahr_3 = Val(txtZeitraum4.Value)
        End If

        ' Period sizes and colors are indexed 0 to 4 and match the five period pickers one to one.
        If IsNumber(cboSizeZeitraum0.Value) Then
            _Options.Zeitraum_PointSize_0 = CType(cboSizeZeitraum0.Value, eFundpunkteSize)
        End If
        If IsNumber(cboSizeZeitraum1.Value) Then
            _Options.Zeitraum_PointSize_1 = CType(cboSizeZeitraum1.Value, eFundpunkteSize)
        End If
        If IsNumber(cboSizeZeitraum2.Value) Then
            _Options.Zeitraum_PointSize_2 = CType(cboSizeZeitraum2.Value, eFundpunkteSize)
        End If
        If IsNumber(cboSizeZeitraum3.Value) Then
            _Options.Zeitraum_PointSize_3 = CType(cboSizeZeitraum3.Value, eFundpunkteSize)
        End If
        If IsNumber(cboSizeZeitraum4.Value) Then
            _Options.Zeitraum_PointSize_4 = CType(cboSizeZeitraum4.Value, eFundpunkteSize)
        End If

        If IsNumber(cboColorZeitraum0.Value) Then
            _Options.Zeitraum_Color_0 = CType(cboColorZeitraum0.Value, eFundpunkte)
        End If
        If IsNumber(cboColorZeitraum1.Value) Then
            _Options.Zeitraum_Color_1 = CType(cboColorZeitraum1.Value, eFundpunkte)
        End If
        If IsNumber(cboColorZeitraum2.Value) Then
            _Options.Zeitraum_Color_2 = CType(cboColorZeitraum2.Value, eFundpunkte)
        End If
        If IsNumber(cboColorZeitraum3.Value) Then
            _Options.Zeitraum_Color_3 = CType(cboColorZeitraum3.Value, eFundpunkte)
        End If
        If IsNumber(cboColorZeitraum4.Value) Then
            _Options.Zeitraum_Color_4 = CType(cboColorZeitraum4.Value, eFundpunkte)
        End If

        ' Point colors and sizes exist only for the groups 0, 1, 2, 4, 16, 64 and 256.
        If IsNumber(cboColor0.Value) Then
            _Options.PointColor_0 = CType(cboColor0.Value, eFundpunkte)
        End If
        If IsNumber(cboColor1.Value) Then
            _Options.PointColor_1 = CType(cboColor1.Value, eFundpunkte)
        End If
        If IsNumber(cboColor2.Value) Then
            _Options.PointColor_2 = CType(cboColor2.Value, eFundpunkte)
        End If
        If IsNumber(cboColor4.Value) Then
            _Options.PointColor_4 = CType(cboColor4.Value, eFundpunkte)
        End If
        If IsNumber(cboColor16.Value) Then
            _Options.PointColor_16 = CType(cboColor16.Value, eFundpunkte)
        End If
        If IsNumber(cboColor64.Value) Then
            _Options.PointColor_64 = CType(cboColor64.Value, eFundpunkte)
        End If
        If IsNumber(cboColor256.Value) Then
            _Options.PointColor_256 = CType(cboColor256.Value, eFundpunkte)
        End If
        If IsNumber(cboSize0.Value) Then
            _Options.PointSize_0 = CType(cboSize0.Value, eFundpunkteSize)
        End If
        If IsNumber(cboSize1.Value) Then
            _Options.PointSize_1 = CType(cboSize1.Value, eFundpunkteSize)
        End If
        If IsNumber(cboSize2.Value) Then
            _Options.PointSize_2 = CType(cboSize2.Value, eFundpunkteSize)
        End If
        If IsNumber(cboSize4.Value) Then
            _Options.PointSize_4 = CType(cboSize4.Value, eFundpunkteSize)
        End If
        If IsNumber(cboSize16.Value) Then
            _Options.PointSize_16 = CType(cboSize16.Value, eFundpunkteSize)
        End If
        If IsNumber(cboSize64.Value) Then
            _Options.PointSize_64 = CType(cboSize64.Value, eFundpunkteSize)
        End If
        If IsNumber(cboSize256.Value) Then
            _Options.PointSize_256 = CType(cboSize256.Value, eFundpunkteSize)
        End If

        If IsNumber(cboColorDiagramm.Value) Then
            _Options.MapDiagramColor = CType(cboColorDiagramm.Value, eFundpunkte)
        End If

    End Sub

    ''' <summary>
    ''' _NoToDo is raised first and lowered last, so every default assigned in between passes
    ''' through ValueChanged without effect. Each picker is cleared before its items are added, so
    ''' calling this again does not duplicate entries.
    ''' </summary>
    Private Sub FillCombos()
        _NoToDo = True
        With cboColorTKGitter
            .Clear()
            ' Keeps the list in the insertion order written here instead of sorting it.
            .IsSorted = False
            .AddItem(eFundpunkte.C_Dark_Grey, "Grau", "")
            .AddItem(eFundpunkte.J_Black, "Schwarz", "")
            .AddItem(eFundpunkte.B_Light_Blue, "Hellblau", "")
            .Value = eFundpunkte.C_Dark_Grey
        End With
        With cboLineSize
            .Clear()
            .IsSorted = False
            ' Item values are the plain widths 1 to 5, which ValueChanged stores in TKGitterSize
            ' without an enum conversion.
            .AddItem(1, "1", "")
            .AddItem(2, "2", "")
            .AddItem(3, "3", "")
            .AddItem(4, "4", "")
            .AddItem(5, "5", "")
            .Value = 1
        End With
        With cboColorDiagramm
            .Clear()
            .IsSorted = False
            .AddItem(eFundpunkte.J_Black, "Schwarz", "")
            .AddItem(eFundpunkte.A_Dark_Blue, "Blau", "")
            .Value = 1
        End With
        FillComboPointSize(cboSize0)
        FillComboPointSize(cboSize1)
        FillComboPointSize(cboSize2)
        FillComboPointSize(cboSize4)
        FillComboPointSize(cboSize16)
        FillComboPointSize(cboSize64)
        FillComboPointSize(cboSize256)
        ' The period pickers are filled 1 to 4 and then 0; each is filled independently, so the
        ' order has no effect.
        FillComboPointSize(cboSizeZeitraum1)
        FillComboPointSize(cboSizeZeitraum2)
        FillComboPointSize(cboSizeZeitraum3)
        FillComboPointSize(cboSizeZeitraum4)
        FillComboPointSize(cboSizeZeitraum0)
        FillComboPointColor(cboColor0)
        FillComboPointColor(cboColor1)
        FillComboPointColor(cboColor2)
        FillComboPointColor(cboColor4)
        FillComboPointColor(cboColor16)
        FillComboPointColor(cboColor64)
        FillComboPointColor(cboColor256)

        FillComboPointColor(cboColorZeitraum1)
        FillComboPointColor(cboColorZeitraum2)
        FillComboPointColor(cboColorZeitraum3)
        FillComboPointColor(cboColorZeitraum4)
        FillComboPointColor(cboColorZeitraum0)

        ' Marks that every picker now holds its item list.
        _ControlFilled = True
        _NoToDo = False
    End Sub


    ''' <summary>
    ''' Offers eleven sizes from 8 to 36, each shown as its number, and defaults to the smallest.
    ''' </summary>
    Private Sub FillComboPointSize(ByRef ctl As NORNERIO.Standard.Controls.Eingabe)
        With ctl
            .Clear()
            .IsSorted = False
            .AddItem(eFundpunkteSize.Size_8, "8", "")
            .AddItem(eFundpunkteSize.Size_10, "10", "")
            .AddItem(eFundpunkteSize.Size_12, "12", "")
            .AddItem(eFundpunkteSize.Size_14, "14", "")
            .AddItem(eFundpunkteSize.Size_16, "16", "")
            .AddItem(eFundpunkteSize.Size_18, "18", "")
            .AddItem(eFundpunkteSize.Size_20, "20", "")
            .AddItem(eFundpunkteSize.Size_24, "24", "")
            .AddItem(eFundpunkteSize.Size_28, "28", "")
            .AddItem(eFundpunkteSize.Size_32, "32", "")
            .AddItem(eFundpunkteSize.Size_36, "36", "")
            .Value = eFundpunkteSize.Size_8
        End With
    End Sub

    ''' <summary>
    ''' Offers eleven colors in a fixed display order and defaults to A_Dark_Blue. The same list
    ''' serves both the group pickers and the period pickers.
    ''' </summary>
    Private Sub FillComboPointColor(ByRef ctl As NORNERIO.Standard.Controls.Eingabe)
        With ctl
            .Clear()
            .IsSorted = False
            .AddItem(eFundpunkte.B_Light_Blue, "Hellblau", "")
            .AddItem(eFundpunkte.A_Dark_Blue, "Blau", "")
            .AddItem(eFundpunkte.H_Light_Red, "Hellrot", "")
            .AddItem(eFundpunkte.G_Dark_Red, "Rot", "")
            .AddItem(eFundpunkte.K_Dark_Violett, "Violett", "")
            .AddItem(eFundpunkte.F_Dark_Orange, "Orange", "")
            .AddItem(eFundpunkte.E_Dark_Green, "Grün", "")
            .AddItem(eFundpunkte.I_Sachsen_Green, "Sachsen-Grün", "")
            .AddItem(eFundpunkte.D_Light_Grey, "Hellgrau", "")
            .AddItem(eFundpunkte.C_Dark_Grey, "Grau", "")
            .AddItem(eFundpunkte.J_Black, "Schwarz", "")
            .Value = eFundpunkte.A_Dark_Blue
        End With
    End Sub

    ''' <summary>
    ''' Offers six diagram symbols and defaults to Kreis.
    ''' </summary>
    Private Sub FillComboDiagrammSymbol(ByRef ctl As NORNERIO.Standard.Controls.Eingabe)
        With ctl
            .Clear()
            .IsSorted = False
            .AddItem(clsEnums.eDiagramSymbol.Kreis, "Kreis", "")
            .AddItem(clsEnums.eDiagramSymbol.Viertelkreis, "Viertelkreis", "")
            .AddItem(clsEnums.eDiagramSymbol.Halbkreis, "Halbkreis", "")
            .AddItem(clsEnums.eDiagramSymbol.Dreiviertelkreis, "Dreiviertelkreis", "")
            .AddItem(clsEnums.eDiagramSymbol.Vollkreis, "Vollkreis", "")
            .AddItem(clsEnums.eDiagramSymbol.Plus, "Plus", "")
            .Value = clsEnums.eDiagramSymbol.Kreis
        End With
    End Sub

    ''' <summary>
    ''' Scrolls GroupPanel by a fixed 50 pixels per wheel event whatever the size of Delta, and not
    ''' at all for the Home app type. AutoScrollPosition reads back negative offsets but is set with
    ''' positive ones, hence the sign flips. With a current Y offset of 120 and a downward wheel
    ''' turn (Delta -120), Y becomes 120 + 50 = 170.
    ''' </summary>
    Private Sub GroupPanel_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupPanel.MouseWheel
        If Not _App Is Nothing Then
            If _App.Version.AppType = clsEnums.eAppType.Home Then Exit Sub
        End If
        Dim s3 As Point
        s3 = GroupPanel.AutoScrollPosition
        s3.X = -s3.X
        s3.Y = -s3.Y - Math.Sign(e.Delta) * 50
        GroupPanel.AutoScrollPosition = s3
    End Sub

    ''' <summary>
    ''' Gives GroupPanel focus whenever the control becomes visible, so the panel receives
    ''' mouse-wheel events without a prior click.
    ''' </summary>
    Private Sub SelectPanelForScroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            GroupPanel.Select()
        End If
    End Sub

    ''' <summary>
    ''' Runs as well as the shared ValueChanged handler for the same event and keeps txtZeitraum1
    ''' one year below txtZeitraum2, so entering 1990 shows 1989. Non-numeric text gives Val 0, so
    ''' txtZeitraum1 shows -1. The Catch blanks it only if the assignment throws.
    ''' </summary>
    Private Sub txtZeitraum2_ValueChanged() Handles txtZeitraum2.ValueChanged
        Try
            Me.txtZeitraum1.Value = CStr(Val(txtZeitraum2.Value) - 1)
            If IsNumber(txtZeitraum2.Value) Then Me._Options.Zeitraum_Jahr_1 = Val(txtZeitraum2.Value)
        Catch ex As Exception
            txtZeitraum1.Value = ""
        End Try
    End Sub
    ''' <summary>
    ''' Runs when focus leaves the control and requires 1 &lt; d2 &lt; d3 &lt; d4. For example,
    ''' 1990, 2000, 2010 passes, while 1990, 2010, 2000 fails because d4 &lt;= d3. e.Cancel is left
    ''' unset, so the check warns and moves focus to txtZeitraum2 without blocking the leave.
    ''' </summary>
    Private Sub Zeitraum_Validating(sender As Object, e As CancelEventArgs) Handles Me.Validating
        ' Val returns a Double that is narrowed to Integer. Empty text gives 0, which fails the d2
        ' <= 1 test.
        Dim d2 As Integer = Val(txtZeitraum2.Value)
        Dim d3 As Integer = Val(txtZeitraum3.Value)
        Dim d4 As Integer = Val(txtZeitraum4.Value)

        Dim s As String = "Bitte prüfen Sie die Zeiträume für die Darstellung der Zeitraumkarten."
        ' Static keeps this count for the life of the control instance. A passing check resets
        ' it, so the reset below runs only after two failed checks in a row.
        Static counter As Integer = 0
        Dim hasError As Boolean
        If d2 <= 1 Then hasError = True
        If d3 <= d2 Then hasError = True
        If d4 <= d2 Then hasError = True
        If d4 <= d3 Then hasError = True
        If hasError Then
            MessageBox.Show(s, "Inkonsistente  Zeiträume", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtZeitraum2.Focus()
            counter += 1
        Else
            counter = 0
        End If
        ' After a second failure in a row the years are reset to d2, d2 + 10 and d2 + 20, with d2
        ' raised to at least 1500, so a d2 of 0 yields 1500, 1510 and 1520. The counter is not
        ' cleared here, so each further failing check resets them again until one passes.
        If counter >= 2 Then
            If d2 < 1500 Then d2 = 1500
            txtZeitraum2.Value = d2
            txtZeitraum3.Value = d2 + 10
            txtZeitraum4.Value = d2 + 20
        End If
    End Sub

End Class
