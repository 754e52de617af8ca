' Adapts this form's layout to the current view options. It collapses the second pane of the main
' split container, leaves any page whose option is off, and stacks the enabled optional
' label/text-box pairs into consecutive rows of tlpWeitereDaten. The order of the blocks in
' RefreshDesign sets the order on screen, because each enabled pair takes the next free row. The
' number of rows used then sets the scroll height of panWeitereDaten. Options are read from both
' _App.Optionen and Application.Optionen.
Imports System.Linq.Expressions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit

Partial Public Class frmEditOrt
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Eigenschaften"

#End Region

    ''' <summary>
    ''' Reads the options on every call and reassigns rows from zero, so it can run again after the
    ''' options change. Only enabled pairs are repositioned; hidden pairs keep whatever cells they
    ''' had.
    ''' </summary>
    Private Sub RefreshDesign()
        ' Despite its name, iColumn counts rows. TableLayoutPanelCellPosition takes (column, row),
        ' so iColumn is passed as the row, while labels always go to column 0 and text boxes to
        ' column 1.
        Dim iColumn = 0

        ' When IsShowZusatzfelder is False, Panel2 is collapsed and Panel1 fills the whole
        ' container.
        SplitContainer_Main.Panel2Collapsed = Not IsShowZusatzfelder

        ' Suspending layout lets all the visibility and cell changes below settle in one layout
        ' pass at ResumeLayout, instead of one pass per change.
        tlpWeitereDaten.SuspendLayout()
        ' Each of these checks calls SelectPage(1) only when a page's panel is currently visible
        ' and that page's option is off, so the form does not stay on a page whose option is off.
        ' If several checks match, SelectPage(1) simply runs several times.
        If Not _App.Optionen.ViewControlSettingsOrte.IsShowAdditionalFields AndAlso panWeitereDaten.Visible Then SelectPage(1)
        If Not _App.Optionen.ViewSettings.IsShowGebieteHabitat AndAlso panHabitatDaten.Visible Then SelectPage(1)
        If Not _App.Optionen.ViewSettings.IsShowGebieteTimeLine AndAlso panTimeLine.Visible Then SelectPage(1)
        If Not _App.Optionen.ViewSettings.IsShowGebieteGefaehrdungKonfliktMassnahme AndAlso panJournal.Visible Then SelectPage(1)
        If Not _App.Optionen.ViewSettings.IsShowGebieteFFH AndAlso panFFHMonitoring.Visible Then SelectPage(1)
        If Not _App.Optionen.ViewSettings.IsShowGebieteRegionen AndAlso panRegionen.Visible Then SelectPage(1)
        If Not _App.Optionen.ViewSettings.IsShowGebieteShapeData AndAlso panShapeData.Visible Then SelectPage(1)

        ' Each label and its text box read the same flag, so they are always shown or hidden
        ' together.
        txtBetreuer.Visible = Application.Optionen.ViewControlSettingsOrte.IsBetreuer
        lblBetreuer.Visible = Application.Optionen.ViewControlSettingsOrte.IsBetreuer
        ' Example: with IsBetreuer and IsEigentuemer on and IsPaechter off, Betreuer takes row 0
        ' and Eigentuemer row 1. The next enabled field after that takes row 2, so disabled fields
        ' leave no empty rows.
        If Application.Optionen.ViewControlSettingsOrte.IsBetreuer Then
            tlpWeitereDaten.SetCellPosition(lblBetreuer, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtBetreuer, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
        End If

        txtEigentuemer.Visible = Application.Optionen.ViewControlSettingsOrte.IsEigentuemer
        lblEigentuemer.Visible = Application.Optionen.ViewControlSettingsOrte.IsEigentuemer
        If Application.Optionen.ViewControlSettingsOrte.IsEigentuemer Then
            tlpWeitereDaten.SetCellPosition(lblEigentuemer, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtEigentuemer, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
        End If

        txtPaechter.Visible = Application.Optionen.ViewControlSettingsOrte.IsPaechter
        lblPaechter.Visible = Application.Optionen.ViewControlSettingsOrte.IsPaechter
        If Application.Optionen.ViewControlSettingsOrte.IsPaechter Then
            tlpWeitereDaten.SetCellPosition(lblPaechter, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtPaechter, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
        End If

        txtLandschaftstyp.Visible = Application.Optionen.ViewControlSettingsOrte.IsLandschaftstyp
        lblLandschaftstyp.Visible = Application.Optionen.ViewControlSettingsOrte.IsLandschaftstyp
        If Application.Optionen.ViewControlSettingsOrte.IsLandschaftstyp Then
            tlpWeitereDaten.SetCellPosition(lblLandschaftstyp, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtLandschaftstyp, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
        End If

        txtNaturraum.Visible = Application.Optionen.ViewControlSettingsOrte.IsNaturraum
        lblNaturraum.Visible = Application.Optionen.ViewControlSettingsOrte.IsNaturraum
        If Application.Optionen.ViewControlSettingsOrte.IsNaturraum Then
            tlpWeitereDaten.SetCellPosition(lblNaturraum, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtNaturraum, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
        End If

        txtGewaesser.Visible = Application.Optionen.ViewControlSettingsOrte.IsGewaesser
        lblGewaesser.Visible = Application.Optionen.ViewControlSettingsOrte.IsGewaesser
        If Application.Optionen.ViewControlSettingsOrte.IsGewaesser Then
            tlpWeitereDaten.SetCellPosition(lblGewaesser, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtGewaesser, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
        End If

        txtGewaessertyp.Visible = Application.Optionen.ViewControlSettingsOrte.IsGewaessertyp
        lblGewaessertyp.Visible = Application.Optionen.ViewControlSettingsOrte.IsGewaessertyp
        If Application.Optionen.ViewControlSettingsOrte.IsGewaessertyp Then
            tlpWeitereDaten.SetCellPosition(lblGewaessertyp, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtGewaessertyp, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
        End If

        txtEinzugsgebiet.Visible = Application.Optionen.ViewControlSettingsOrte.IsEinzugsgebiet
        lblEinzugsgebiet.Visible = Application.Optionen.ViewControlSettingsOrte.IsEinzugsgebiet
        If Application.Optionen.ViewControlSettingsOrte.IsEinzugsgebiet Then
            tlpWeitereDaten.SetCellPosition(lblEinzugsgebiet, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtEinzugsgebiet, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
        End If

        txtKastentyp.Visible = Application.Optionen.ViewControlSettingsOrte.IsKastentyp
        lblKastentyp.Visible = Application.Optionen.ViewControlSettingsOrte.IsKastentyp
        If Application.Optionen.ViewControlSettingsOrte.IsKastentyp Then
            tlpWeitereDaten.SetCellPosition(lblKastentyp, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtKastentyp, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
        End If

        txtKastennummer.Visible = Application.Optionen.ViewControlSettingsOrte.IsKastennummer
        lblKastennummer.Visible = Application.Optionen.ViewControlSettingsOrte.IsKastennummer
        If Application.Optionen.ViewControlSettingsOrte.IsKastennummer Then
            tlpWeitereDaten.SetCellPosition(lblKastennummer, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtKastennummer, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
        End If

        txtOrtsstatus.Visible = Application.Optionen.ViewControlSettingsOrte.IsOrtsstatus
        lblOrtsstatus.Visible = Application.Optionen.ViewControlSettingsOrte.IsOrtsstatus
        If Application.Optionen.ViewControlSettingsOrte.IsOrtsstatus Then
            tlpWeitereDaten.SetCellPosition(lblOrtsstatus, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtOrtsstatus, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
        End If

        ' The validity range uses two label/text-box pairs, and the single option IsGueltigkeit
        ' controls all four controls.
        txtGueltigAb.Visible = Application.Optionen.ViewControlSettingsOrte.IsGueltigkeit
        lblGueltigAb.Visible = Application.Optionen.ViewControlSettingsOrte.IsGueltigkeit
        txtGueltigBis.Visible = Application.Optionen.ViewControlSettingsOrte.IsGueltigkeit
        lblGueltigBis.Visible = Application.Optionen.ViewControlSettingsOrte.IsGueltigkeit
        ' This block advances the row counter twice and places the GueltigAb pair directly above
        ' the GueltigBis pair. For example, starting at row 10 they take rows 10 and 11, and the
        ' next field starts at row 12.
        If Application.Optionen.ViewControlSettingsOrte.IsGueltigkeit Then
            tlpWeitereDaten.SetCellPosition(lblGueltigAb, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtGueltigAb, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
            tlpWeitereDaten.SetCellPosition(lblGueltigBis, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtGueltigBis, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
        End If

        txtSchutzwuerdigkeit.Visible = Application.Optionen.ViewControlSettingsOrte.IsSchutzwuerdigkeit
        lblSchutzwuerdigkeit.Visible = Application.Optionen.ViewControlSettingsOrte.IsSchutzwuerdigkeit
        If Application.Optionen.ViewControlSettingsOrte.IsSchutzwuerdigkeit Then
            tlpWeitereDaten.SetCellPosition(lblSchutzwuerdigkeit, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtSchutzwuerdigkeit, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
        End If

        txtBiberrevierdetail.Visible = Application.Optionen.ViewControlSettingsOrte.IsBiberrevierdetail
        lblBiberrevierdetail.Visible = Application.Optionen.ViewControlSettingsOrte.IsBiberrevierdetail
        If Application.Optionen.ViewControlSettingsOrte.IsBiberrevierdetail Then
            tlpWeitereDaten.SetCellPosition(lblBiberrevierdetail, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtBiberrevierdetail, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
        End If

        ' This is the last positioning block. A new optional field must be added before the
        ' AutoScrollMinSize line so that its row counts toward the scroll height.
        txtSynchronisation.Visible = Application.Optionen.ViewControlSettingsOrte.IsSynchronisation
        lblSynchronisation.Visible = Application.Optionen.ViewControlSettingsOrte.IsSynchronisation
        If Application.Optionen.ViewControlSettingsOrte.IsSynchronisation Then
            tlpWeitereDaten.SetCellPosition(lblSynchronisation, New TableLayoutPanelCellPosition(0, iColumn))
            tlpWeitereDaten.SetCellPosition(txtSynchronisation, New TableLayoutPanelCellPosition(1, iColumn))
            iColumn += 1
        End If

        ' The minimum scroll height is 40 pixels plus 24 per row used; a width of 0 sets no
        ' horizontal minimum. With every option on there are 14 single-row blocks plus the two-row
        ' validity block, which gives 16 rows and 40 + 384 = 424 pixels. With none on, the height
        ' is 40.
        panWeitereDaten.AutoScrollMinSize = New Size(0, 40 + (iColumn * 24))
        ' ResumeLayout(True) applies the layout that was held back since SuspendLayout. Refresh
        ' then repaints the panel so the repositioned rows appear at once.
        tlpWeitereDaten.ResumeLayout(True)
        tlpWeitereDaten.Refresh()
    End Sub

End Class
