' Lays out the observation editor's three table panels (general data in tlpAllgemein, location in
' tlpOrt, species in tlpArt) from the current view options and required-field settings. Fields
' that are switched off are hidden, and the shown fields are packed into consecutive rows so no
' empty rows remain. RefreshDesign walks each panel top to bottom with one running row counter,
' putting label/editor pairs in columns 0 and 1. It either adds a second pair in columns 2 and 3
' or widens a lone editor across the free columns. The final counts set the heights of the first
' two rows of tlpContainer, at 24 per row plus 57.
Imports Syncfusion.Windows.Forms.Grid

Imports DotSpatial.Topology

Imports DevExpress.XtraNavBar
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.PropertyGrid
Imports NORNERIO.MultiBaseCS.Tables

Imports NORNERIO.MultiBaseCS.BaseClasses

#Disable Warning BC42105 ' Function-Endfunktion ohne Rückgabewert
#Disable Warning BC42353 ' Funktion ist nicht zulässig, da eine ungültige Rückgabeanweisung vorhanden ist.

Partial Public Class Beobachtung
    Inherits System.Windows.Forms.UserControl

    ' Refresh

#Region " Refresh - Funktion "

    ''' <summary>
    ''' Setzt das not visible Panel auf die Visuelle Oberfläche
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshDesign()

        ' Next free row in the panel being filled. It is reset to 1 for each panel, so row 0 is
        ' never assigned here and keeps its designer placement. Once a panel is done, it equals
        ' the number of rows in use, row 0 included, which is what the height formulas below
        ' expect.
        Dim rowCount As Integer

        ' Layout of the control and of all three panels is suspended before the many
        ' SetCellPosition and Visible changes, so they are applied in one pass. Each SuspendLayout
        ' here is paired with a ResumeLayout at the end of the method, and any early exit added
        ' later would have to resume them too.
        Me.SuspendLayout()
        tlpAllgemein.SuspendLayout()
        tlpArt.SuspendLayout()
        tlpOrt.SuspendLayout()

        ' General panel first; rows are only consumed by fields that end up visible, except the
        ' Beobachter row, which is always used.
        rowCount = 1

        ' Allgemein

        txtDatumsgenauigkeit.Visible = Optionen.ViewControlSettings.IsDatumsgenauigkeit
        ' Visibility and placement read the same option, so a hidden Datumsgenauigkeit takes no
        ' row and everything below it moves up one.
        lblDatumgenauigkeit.Visible = Optionen.ViewControlSettings.IsDatumsgenauigkeit

        If Optionen.ViewControlSettings.IsDatumsgenauigkeit Then
            tlpAllgemein.SetCellPosition(lblDatumgenauigkeit, New TableLayoutPanelCellPosition(0, rowCount))
            tlpAllgemein.SetCellPosition(txtDatumsgenauigkeit, New TableLayoutPanelCellPosition(1, rowCount))
            rowCount += 1
        End If

        'Bestimmer - Beobachter

        Dim isBestimmer As Boolean = Optionen.ViewControlSettings.IsBestimmer
        ' A required field is never hidden: the RequiredFields flag overrides the view option, and
        ' the same rule is applied to Quelle, Herkunft, Herausgabe, Verwendung, Qualitaet and
        ' Einheit below.
        If Optionen.RequiredFields.Bestimmer = True Then isBestimmer = True

        ' Beobachter has no visibility switch and always occupies the current row, which is why
        ' rowCount is incremented after the If block and not inside it.
        tlpAllgemein.SetCellPosition(lblBeobachter, New TableLayoutPanelCellPosition(0, rowCount))
        tlpAllgemein.SetCellPosition(txtBeobachter, New TableLayoutPanelCellPosition(1, rowCount))
        ' IIf returns Object, which is converted implicitly to the Integer span. Span 1 leaves
        ' columns 2 and 3 free for Bestimmer, and span 3 stretches txtBeobachter over columns 1 to
        ' 3 when Bestimmer is hidden.
        tlpAllgemein.SetColumnSpan(txtBeobachter, IIf(isBestimmer, 1, 3))
        txtBestimmer.Visible = isBestimmer
        lblBestimmer.Visible = isBestimmer

        If isBestimmer Then
            tlpAllgemein.SetCellPosition(lblBestimmer, New TableLayoutPanelCellPosition(2, rowCount))
            tlpAllgemein.SetCellPosition(txtBestimmer, New TableLayoutPanelCellPosition(3, rowCount))
        End If

        ' The Beobachter row is counted whether or not Bestimmer shares it.
        rowCount += 1

        ' Weitere Beobachter

        txtWeitereBeobachter.Visible = Optionen.ViewControlSettings.IsWeitereBeobachter
        ' Weitere Beobachter is a single full-row field with no partner in columns 2 and 3.
        lblWeitereBeobachter.Visible = Optionen.ViewControlSettings.IsWeitereBeobachter

        If Optionen.ViewControlSettings.IsWeitereBeobachter Then
            tlpAllgemein.SetCellPosition(lblWeitereBeobachter, New TableLayoutPanelCellPosition(0, rowCount))
            tlpAllgemein.SetCellPosition(txtWeitereBeobachter, New TableLayoutPanelCellPosition(1, rowCount))
            rowCount += 1
        End If

        ' Quelle - Sammlung

        Dim isQuelle As Boolean = Optionen.ViewControlSettings.IsQuelle
        ' From here on, paired rows follow the same four-way pattern. If both fields are shown,
        ' they sit side by side and the second label gets a 12-pixel left margin. If only one is
        ' shown, it moves to columns 0 and 1 with its editor spanning 3 columns. If neither is
        ' shown, nothing is placed and no row is used.
        If Optionen.RequiredFields.Quelle = True Then isQuelle = True

        txtQuelle.Visible = isQuelle
        lblQuelle.Visible = isQuelle

        txtSammlung.Visible = Optionen.ViewControlSettings.IsSammlung
        lblSammlung.Visible = Optionen.ViewControlSettings.IsSammlung

        ' Both Quelle and Sammlung visible: Quelle is placed in columns 0 and 1 and Sammlung in
        ' columns 2 and 3, and both editors must be narrowed back to span 1 in case a previous
        ' refresh widened one of them.
        If Optionen.ViewControlSettings.IsSammlung And isQuelle Then

            tlpAllgemein.SetCellPosition(lblQuelle, New TableLayoutPanelCellPosition(0, rowCount))
            tlpAllgemein.SetCellPosition(txtQuelle, New TableLayoutPanelCellPosition(1, rowCount))

            tlpAllgemein.SetCellPosition(lblSammlung, New TableLayoutPanelCellPosition(2, rowCount))
            tlpAllgemein.SetCellPosition(txtSammlung, New TableLayoutPanelCellPosition(3, rowCount))

            tlpAllgemein.SetColumnSpan(txtQuelle, 1)
            tlpAllgemein.SetColumnSpan(txtSammlung, 1)
            ' The extra left margin sets the Sammlung label apart from the Quelle editor it now
            ' follows in the same row.
            lblSammlung.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)

            rowCount += 1

        ElseIf Optionen.ViewControlSettings.IsSammlung And isQuelle = False Then

            ' Sammlung takes over the first column when Quelle is hidden; its margin drops to 3
            ' because it no longer follows another editor.
            tlpAllgemein.SetCellPosition(lblSammlung, New TableLayoutPanelCellPosition(0, rowCount))
            tlpAllgemein.SetCellPosition(txtSammlung, New TableLayoutPanelCellPosition(1, rowCount))
            tlpAllgemein.SetColumnSpan(txtSammlung, 3)

            lblSammlung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)


            rowCount += 1

        ElseIf isQuelle And Optionen.ViewControlSettings.IsSammlung = False Then

            ' Quelle alone: its editor spans columns 1 to 3 so the row has no empty gap on the
            ' right.
            tlpAllgemein.SetCellPosition(lblQuelle, New TableLayoutPanelCellPosition(0, rowCount))
            tlpAllgemein.SetCellPosition(txtQuelle, New TableLayoutPanelCellPosition(1, rowCount))
            tlpAllgemein.SetColumnSpan(txtQuelle, 3)
            lblSammlung.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)

            rowCount += 1
        End If

        ' Herkunft - Synchronisation

        Dim isHerkunft As Boolean = Optionen.ViewControlSettings.IsHerkunft
        ' Herkunft can be forced visible by RequiredFields, but Synchronisation has no required
        ' flag and follows only its view option.
        If Optionen.RequiredFields.Herkunft = True Then isHerkunft = True

        txtHerkunft.Visible = isHerkunft
        lblHerkunft.Visible = isHerkunft

        txtSyncronisation.Visible = Optionen.ViewControlSettings.IsSynchronisation
        lblSyncronisation.Visible = Optionen.ViewControlSettings.IsSynchronisation

        ' Same side-by-side or single-field arrangement as Quelle and Sammlung, with Herkunft as
        ' the left field and Synchronisation as the right one.
        If isHerkunft And Optionen.ViewControlSettings.IsSynchronisation Then

            tlpAllgemein.SetCellPosition(lblHerkunft, New TableLayoutPanelCellPosition(0, rowCount))
            tlpAllgemein.SetCellPosition(txtHerkunft, New TableLayoutPanelCellPosition(1, rowCount))

            tlpAllgemein.SetCellPosition(lblSyncronisation, New TableLayoutPanelCellPosition(2, rowCount))
            tlpAllgemein.SetCellPosition(txtSyncronisation, New TableLayoutPanelCellPosition(3, rowCount))

            tlpAllgemein.SetColumnSpan(txtHerkunft, 1)
            tlpAllgemein.SetColumnSpan(txtSyncronisation, 1)
            lblSyncronisation.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)

            rowCount += 1

        ElseIf isHerkunft And Optionen.ViewControlSettings.IsSynchronisation = False Then

            tlpAllgemein.SetCellPosition(lblHerkunft, New TableLayoutPanelCellPosition(0, rowCount))
            tlpAllgemein.SetCellPosition(txtHerkunft, New TableLayoutPanelCellPosition(1, rowCount))
            tlpAllgemein.SetColumnSpan(txtHerkunft, 3)
            lblSyncronisation.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)

            rowCount += 1

        ElseIf Optionen.ViewControlSettings.IsSynchronisation And isHerkunft = False Then

            ' Synchronisation alone moves to columns 0 and 1 and spans 3 columns, with the margin
            ' reset to 3 for the first column.
            tlpAllgemein.SetCellPosition(lblSyncronisation, New TableLayoutPanelCellPosition(0, rowCount))
            tlpAllgemein.SetCellPosition(txtSyncronisation, New TableLayoutPanelCellPosition(1, rowCount))
            tlpAllgemein.SetColumnSpan(txtSyncronisation, 3)
            lblSyncronisation.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)

            rowCount += 1

        End If

        ' Herausgabe - Verwendung

        Dim isHerausgabe As Boolean = Optionen.ViewControlSettings.IsHerausgabe
        ' Both fields of this row can be forced visible by their own required flags, so the row
        ' may appear even if both view options are off.
        If Optionen.RequiredFields.Herausgabe = True Then isHerausgabe = True
        Dim isVerwendung As Boolean = Optionen.ViewControlSettings.IsVerwendung
        If Optionen.RequiredFields.Verwendung = True Then isVerwendung = True

        txtHerausgabe.Visible = isHerausgabe
        lblHerausgabe.Visible = isHerausgabe

        txtVerwendung.Visible = isVerwendung
        lblVerwendung.Visible = isVerwendung

        ' Herausgabe stays on the left and Verwendung on the right when both are shown; either one
        ' alone is widened to span 3 columns.
        If isHerausgabe And isVerwendung Then

            tlpAllgemein.SetCellPosition(lblHerausgabe, New TableLayoutPanelCellPosition(0, rowCount))
            tlpAllgemein.SetCellPosition(txtHerausgabe, New TableLayoutPanelCellPosition(1, rowCount))

            tlpAllgemein.SetCellPosition(lblVerwendung, New TableLayoutPanelCellPosition(2, rowCount))
            tlpAllgemein.SetCellPosition(txtVerwendung, New TableLayoutPanelCellPosition(3, rowCount))

            tlpAllgemein.SetColumnSpan(txtHerausgabe, 1)
            tlpAllgemein.SetColumnSpan(txtVerwendung, 1)
            lblVerwendung.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)

            rowCount += 1

        ElseIf isHerausgabe And isVerwendung = False Then

            tlpAllgemein.SetCellPosition(lblHerausgabe, New TableLayoutPanelCellPosition(0, rowCount))
            tlpAllgemein.SetCellPosition(txtHerausgabe, New TableLayoutPanelCellPosition(1, rowCount))
            tlpAllgemein.SetColumnSpan(txtHerausgabe, 3)
            lblVerwendung.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)

            rowCount += 1

        ElseIf isVerwendung And isHerausgabe = False Then

            ' Verwendung alone takes the first column, so its label margin is reset from 12 to 3.
            tlpAllgemein.SetCellPosition(lblVerwendung, New TableLayoutPanelCellPosition(0, rowCount))
            tlpAllgemein.SetCellPosition(txtVerwendung, New TableLayoutPanelCellPosition(1, rowCount))
            tlpAllgemein.SetColumnSpan(txtVerwendung, 3)
            lblVerwendung.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)

            rowCount += 1

        End If

        ' Literatur

        txtLiteratur.Visible = Optionen.ViewControlSettings.IsLiteratur
        lblLiteratur.Visible = Optionen.ViewControlSettings.IsLiteratur

        ' Literatur always spans 3 columns when shown, because it never shares its row.
        If Optionen.ViewControlSettings.IsLiteratur Then
            tlpAllgemein.SetCellPosition(lblLiteratur, New TableLayoutPanelCellPosition(0, rowCount))
            tlpAllgemein.SetCellPosition(txtLiteratur, New TableLayoutPanelCellPosition(1, rowCount))
            tlpAllgemein.SetColumnSpan(txtLiteratur, 3)
            rowCount += 1
        End If

        ' The general panel is sized for at least 3 rows. With Datumsgenauigkeit, Weitere
        ' Beobachter, Literatur and all paired fields off, only the Beobachter row is used
        ' (rowCount 2), and the clamp raises it to 3.
        If rowCount < 3 Then rowCount = 3

        ' Container row 0 height = rows × 24 + 57. The clamped minimum of 3 gives 129, and all
        ' eight rows in use give 8 × 24 + 57 = 249.
        tlpContainer.RowStyles(0).Height = rowCount * 24 + 57

        ' Ort

        rowCount = 1

        ' Synonyme Nummer

        txtSynonymeNummer.Visible = Optionen.ViewControlSettings.IsSynonymeNummer
        ' Location panel, counted again from row 1; Synonyme Nummer is the only optional field
        ' above the fixed coordinate rows.
        lblSynonymeNummer.Visible = Optionen.ViewControlSettings.IsSynonymeNummer

        If Optionen.ViewControlSettings.IsSynonymeNummer Then
            tlpOrt.SetCellPosition(lblSynonymeNummer, New TableLayoutPanelCellPosition(0, rowCount))
            tlpOrt.SetCellPosition(txtSynonymeNummer, New TableLayoutPanelCellPosition(1, rowCount))
            rowCount += 1
        End If

        ' MTB Randomisierte Werte x

        tlpOrt.SetCellPosition(lblMTB, New TableLayoutPanelCellPosition(0, rowCount))
        ' The MTB/x, LAEA/y and Toleranz rows have no visibility switch and are always placed.
        ' They are only shifted down one row when Synonyme Nummer is shown, so the Ort count is at
        ' least 4.
        tlpOrt.SetCellPosition(txtMTB, New TableLayoutPanelCellPosition(1, rowCount))

        tlpOrt.SetCellPosition(lblX, New TableLayoutPanelCellPosition(2, rowCount))
        tlpOrt.SetCellPosition(txtX, New TableLayoutPanelCellPosition(3, rowCount))

        rowCount += 1

        ' Laea Randomisierte Werte y

        tlpOrt.SetCellPosition(lblLAEA, New TableLayoutPanelCellPosition(0, rowCount))
        tlpOrt.SetCellPosition(txtLAEA, New TableLayoutPanelCellPosition(1, rowCount))

        tlpOrt.SetCellPosition(lblY, New TableLayoutPanelCellPosition(2, rowCount))
        tlpOrt.SetCellPosition(txtY, New TableLayoutPanelCellPosition(3, rowCount))

        rowCount += 1

        ' Toleranz in m

        tlpOrt.SetCellPosition(lblToleranz, New TableLayoutPanelCellPosition(0, rowCount))
        tlpOrt.SetCellPosition(txtToleranz, New TableLayoutPanelCellPosition(1, rowCount))

        rowCount += 1

        ' Region - ShapeInfo

        Dim isSHapeInfoEnabled As Boolean = Optionen.ViewControlSettings.IsShapeInformationen
        ' ShapeInfo is shown only if the view option is on and _App.ShapeInfo.CanGetShapeInfo
        ' reports true. CanGetShapeInfo is only consulted when the option is on.
        If isSHapeInfoEnabled = True Then isSHapeInfoEnabled = _App.ShapeInfo.CanGetShapeInfo

        txtRegion.Visible = Optionen.ViewControlSettings.IsRegion
        lblRegion.Visible = Optionen.ViewControlSettings.IsRegion
        txtShapeInfo.Visible = isSHapeInfoEnabled
        lblShapeInfo.Visible = isSHapeInfoEnabled
        ' The caption comes from _App.ShapeInfo on every refresh and is set even when the field is
        ' hidden.
        lblShapeInfo.Text = _App.ShapeInfo.ShapeInfoFieldCaption

        ' Region and ShapeInfo share one row using the same pair pattern as the general panel;
        ' neither field is forced by a required flag.
        If Optionen.ViewControlSettings.IsRegion And isSHapeInfoEnabled = True Then
            tlpOrt.SetCellPosition(lblRegion, New TableLayoutPanelCellPosition(0, rowCount))
            tlpOrt.SetCellPosition(txtRegion, New TableLayoutPanelCellPosition(1, rowCount))

            tlpOrt.SetCellPosition(lblShapeInfo, New TableLayoutPanelCellPosition(2, rowCount))
            tlpOrt.SetCellPosition(txtShapeInfo, New TableLayoutPanelCellPosition(3, rowCount))

            tlpOrt.SetColumnSpan(txtRegion, 1)
            tlpOrt.SetColumnSpan(txtShapeInfo, 1)
            lblShapeInfo.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)

            rowCount += 1

        ElseIf Optionen.ViewControlSettings.IsRegion And isSHapeInfoEnabled = False Then


            tlpOrt.SetCellPosition(lblRegion, New TableLayoutPanelCellPosition(0, rowCount))
            tlpOrt.SetCellPosition(txtRegion, New TableLayoutPanelCellPosition(1, rowCount))

            tlpOrt.SetColumnSpan(txtRegion, 3)


            lblShapeInfo.Margin = New System.Windows.Forms.Padding(12, 0, 0, 0)

            rowCount += 1

        ElseIf isSHapeInfoEnabled And Optionen.ViewControlSettings.IsRegion = False Then

            ' ShapeInfo alone moves to the first column with margin 3 and spans 3 columns.
            tlpOrt.SetCellPosition(lblShapeInfo, New TableLayoutPanelCellPosition(0, rowCount))
            tlpOrt.SetCellPosition(txtShapeInfo, New TableLayoutPanelCellPosition(1, rowCount))

            tlpOrt.SetColumnSpan(txtShapeInfo, 3)
            lblShapeInfo.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)

            rowCount += 1

        End If

        ' Höhe

        txtHoehe.Visible = Optionen.ViewControlSettings.IsHoehe
        lblHoehe.Visible = Optionen.ViewControlSettings.IsHoehe

        ' Höhe and Biotop each take their own row only when shown, with their editors at whatever
        ' span the designer gave them.
        If Optionen.ViewControlSettings.IsHoehe Then
            tlpOrt.SetCellPosition(lblHoehe, New TableLayoutPanelCellPosition(0, rowCount))
            tlpOrt.SetCellPosition(txtHoehe, New TableLayoutPanelCellPosition(1, rowCount))
            rowCount += 1
        End If

        ' Biotop

        txtBiotop.Visible = Optionen.ViewControlSettings.IsBiotop
        lblBiotop.Visible = Optionen.ViewControlSettings.IsBiotop

        If Optionen.ViewControlSettings.IsBiotop Then
            tlpOrt.SetCellPosition(lblBiotop, New TableLayoutPanelCellPosition(0, rowCount))
            tlpOrt.SetCellPosition(txtBiotop, New TableLayoutPanelCellPosition(1, rowCount))
            rowCount += 1
        End If

        Dim maxZeilenOrt As Integer

        ' The Ort count is kept here because rowCount is reused for the species panel; both counts
        ' are compared at the end to size container row 1.
        maxZeilenOrt = rowCount

        ' Kopfdaten abhängig von Kategorie

        ' Art

        If Not IsNumber(txtArt.Value) = False Then
            ' Because Not binds more loosely than =, the enclosing test means Not (IsNumber(...) =
            ' False), so this branch runs for a numeric species value and text values go to the
            ' Else branch. A numeric value reported as Negativnachweis, NichtKartiert or DummyArt
            ' shows txtArtExtended in column 2 of row 0 and narrows txtArt to one column.
            ' Otherwise txtArt spans two columns.
            If BaseClasses.clsGlobalFunctions.IsNegativnachweis(txtArt.Value) Or BaseClasses.clsGlobalFunctions.IsNichtKartiert(txtArt.Value) Or BaseClasses.clsGlobalFunctions.IsDummyArt(txtArt.Value) Then
                txtArtExtended.Visible = True
                tlpArt.SetColumnSpan(txtArt, 1)
                tlpArt.SetCellPosition(txtArtExtended, New TableLayoutPanelCellPosition(2, 0))
            Else
                txtArtExtended.Visible = False
                tlpArt.SetColumnSpan(txtArt, 2)
            End If
        Else
            ' string
            txtArtExtended.Visible = False
            tlpArt.SetColumnSpan(txtArt, 2)
        End If

        ' fledermaus
        Dim istFledermaus As Boolean = False
        ' This first flag only decides whether the Alter editor is shown. For Voegel it simply
        ' follows IsAlter. For Saeugetiere it also needs a numeric species that IsFledermaus
        ' accepts and ID_AddIn equal to 13. Any other category, or a missing _Beobachtung, leaves
        ' it False.
        If Not _Beobachtung Is Nothing Then

            Select Case _Beobachtung.ID_Kategorie
                Case clsEnums.eKategorie.Voegel

                    istFledermaus = Optionen.ViewControlSettings.IsAlter

                Case clsEnums.eKategorie.Saeugetiere
                    If IsNumber(txtArt.Value) Then
                        ' txtArt.Value is converted implicitly to Integer, which is only attempted
                        ' after IsNumber has accepted it.
                        Dim id_art As Integer = txtArt.Value
                        If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsFledermaus(id_art, _App) = True Then
                            If _Beobachtung.ID_AddIn = 13 Then
                                istFledermaus = Optionen.ViewControlSettings.IsAlter
                            End If
                        End If
                    End If

            End Select
        End If

        ' Species panel rows start at 1 because row 0 holds the species editor arranged above.
        rowCount = 1

        ' The Nachweistyp row always takes a row. With Alter shown, the label text becomes the
        ' combined caption, txtNachweistyp shrinks to one column, and txtAlter fills column 2.
        ' Without it, txtNachweistyp spans both editor columns.
        If istFledermaus = True Then
            txtAlter.Visible = True
            lblNachweistyp.Text = "Nachweistyp/Alter"
            tlpArt.SetColumnSpan(txtNachweistyp, 1)
            tlpArt.SetCellPosition(lblNachweistyp, New TableLayoutPanelCellPosition(0, rowCount))
            tlpArt.SetCellPosition(txtNachweistyp, New TableLayoutPanelCellPosition(1, rowCount))
            tlpArt.SetCellPosition(txtAlter, New TableLayoutPanelCellPosition(2, rowCount))
            rowCount += 1
        Else
            txtAlter.Visible = False
            lblNachweistyp.Text = "Nachweistyp"
            tlpArt.SetColumnSpan(txtNachweistyp, 2)
            tlpArt.SetCellPosition(lblNachweistyp, New TableLayoutPanelCellPosition(0, rowCount))
            tlpArt.SetCellPosition(txtNachweistyp, New TableLayoutPanelCellPosition(1, rowCount))
            rowCount += 1
        End If

        Dim isQualitaet As Boolean = Optionen.ViewControlSettings.IsQualitaet
        ' Qualitaet can be forced by its required flag; it shares the Verhalten row in the same
        ' way that Alter shares the Nachweistyp row.
        If Optionen.RequiredFields.Qualitaet = True Then isQualitaet = True

        If isQualitaet = True Then
            txtQualitaet.Visible = True
            lblVerhaltenQualitaet.Text = "Verhalten/Qualität"
            tlpArt.SetColumnSpan(txtVerhalten, 1)
            tlpArt.SetCellPosition(lblVerhaltenQualitaet, New TableLayoutPanelCellPosition(0, rowCount))
            tlpArt.SetCellPosition(txtVerhalten, New TableLayoutPanelCellPosition(1, rowCount))
            tlpArt.SetCellPosition(txtQualitaet, New TableLayoutPanelCellPosition(2, rowCount))
            rowCount += 1
        Else
            txtQualitaet.Visible = False
            lblVerhaltenQualitaet.Text = "Verhalten"
            tlpArt.SetColumnSpan(txtVerhalten, 2)
            tlpArt.SetCellPosition(lblVerhaltenQualitaet, New TableLayoutPanelCellPosition(0, rowCount))
            tlpArt.SetCellPosition(txtVerhalten, New TableLayoutPanelCellPosition(1, rowCount))
            rowCount += 1
        End If

        ' The flag is recomputed from the species alone, ignoring category and ID_AddIn. Here it
        ' picks the partner of the Reproduktion row: Quartier for species that IsFledermaus
        ' accepts, the Allochthonie checkbox for all others.
        istFledermaus = False
        If IsNumber(txtArt.Value) Then
            istFledermaus = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IsFledermaus(txtArt.Value, _App)
        End If

        If istFledermaus = True Then

            ' For species that IsFledermaus accepts, the Allochthonie checkbox is always hidden,
            ' and the IsAllochthonie option instead decides whether txtQuartier is shown beside
            ' Reproduktion.
            chkAllochthonie.Visible = False

            If Optionen.ViewControlSettings.IsAllochthonie = True Then

                txtQuartier.Visible = True

                lblReproduktionQuartier.Text = "Reproduktion/Quartier"
                tlpArt.SetColumnSpan(txtReproduktion, 1)
                tlpArt.SetCellPosition(lblReproduktionQuartier, New TableLayoutPanelCellPosition(0, rowCount))
                tlpArt.SetCellPosition(txtReproduktion, New TableLayoutPanelCellPosition(1, rowCount))
                tlpArt.SetCellPosition(txtQuartier, New TableLayoutPanelCellPosition(2, rowCount))

            Else
                txtQuartier.Visible = False
                lblReproduktionQuartier.Text = "Reproduktion"
                tlpArt.SetColumnSpan(txtReproduktion, 2)
                tlpArt.SetCellPosition(lblReproduktionQuartier, New TableLayoutPanelCellPosition(0, rowCount))
                tlpArt.SetCellPosition(txtReproduktion, New TableLayoutPanelCellPosition(1, rowCount))
            End If

            rowCount += 1

        Else
            ' For other species, Quartier is always hidden and IsAllochthonie decides whether the
            ' checkbox sits in column 2 with the label reading Reproduktion/Status.
            txtQuartier.Visible = False
            If Optionen.ViewControlSettings.IsAllochthonie = True Then

                chkAllochthonie.Visible = True
                lblReproduktionQuartier.Text = "Reproduktion/Status"
                tlpArt.SetColumnSpan(txtReproduktion, 1)
                tlpArt.SetCellPosition(lblReproduktionQuartier, New TableLayoutPanelCellPosition(0, rowCount))
                tlpArt.SetCellPosition(txtReproduktion, New TableLayoutPanelCellPosition(1, rowCount))
                tlpArt.SetCellPosition(chkAllochthonie, New TableLayoutPanelCellPosition(2, rowCount))

            Else
                chkAllochthonie.Visible = False
                lblReproduktionQuartier.Text = "Reproduktion"
                tlpArt.SetColumnSpan(txtReproduktion, 2)
                tlpArt.SetCellPosition(lblReproduktionQuartier, New TableLayoutPanelCellPosition(0, rowCount))
                tlpArt.SetCellPosition(txtReproduktion, New TableLayoutPanelCellPosition(1, rowCount))
            End If

            ' In both branches the Reproduktion row is always consumed, so Nachweistyp, Verhalten
            ' and Reproduktion give the panel at least three rows after row 0.
            rowCount += 1

        End If

        ' isSHapeInfoEnabled is reused here as the Substrat flag, and isSubstratZustand as the
        ' Substratzustand flag. The ShapeInfo visibility was already applied to the location panel
        ' above, so overwriting the variable does not change it.
        Dim isSubstratZustand As Boolean

        ' Substrat fields exist only for Pflanzen and Pilze, read from Me.ID_Kategorie; every
        ' other category hides the whole row and uses no row for it.
        Select Case Me.ID_Kategorie
            Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Pilze

                isSHapeInfoEnabled = Optionen.ViewControlSettings.IsSubstrat
                isSubstratZustand = Optionen.ViewControlSettings.IsSubstratzustand

            Case Else

                isSHapeInfoEnabled = False
                isSubstratZustand = False

        End Select

        ' One label serves both editors, so its text names whichever of the two fields are shown.
        ' With both shown, Substratzustand sits in column 2 with a 3-pixel left gap after
        ' txtSubstrat.
        If isSHapeInfoEnabled = True And isSubstratZustand = True Then

            lblSubstrat.Text = "Substrat/-zustand"
            lblSubstrat.Visible = True
            txtSubstrat.Visible = True
            txtSubstratzustand.Visible = True
            txtSubstratzustand.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)

            tlpArt.SetCellPosition(lblSubstrat, New TableLayoutPanelCellPosition(0, rowCount))
            tlpArt.SetCellPosition(txtSubstrat, New TableLayoutPanelCellPosition(1, rowCount))
            tlpArt.SetCellPosition(txtSubstratzustand, New TableLayoutPanelCellPosition(2, rowCount))
            tlpArt.SetColumnSpan(txtSubstrat, 1)
            tlpArt.SetColumnSpan(txtSubstratzustand, 1)
            rowCount += 1

        ElseIf isSHapeInfoEnabled = True And isSubstratZustand = False Then

            lblSubstrat.Text = "Substrat"
            lblSubstrat.Visible = True
            txtSubstrat.Visible = True
            txtSubstratzustand.Visible = False

            tlpArt.SetCellPosition(lblSubstrat, New TableLayoutPanelCellPosition(0, rowCount))
            tlpArt.SetCellPosition(txtSubstrat, New TableLayoutPanelCellPosition(1, rowCount))
            tlpArt.SetColumnSpan(txtSubstrat, 2)
            rowCount += 1

        ElseIf isSHapeInfoEnabled = False And isSubstratZustand = True Then

            lblSubstrat.Text = "Substratzustand"
            lblSubstrat.Visible = True
            txtSubstrat.Visible = False
            txtSubstratzustand.Visible = True
            ' When shown alone, Substratzustand moves into column 1 directly beside the label, so
            ' its left margin is cleared to 0 and it spans both editor columns.
            txtSubstratzustand.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)

            tlpArt.SetCellPosition(lblSubstrat, New TableLayoutPanelCellPosition(0, rowCount))
            tlpArt.SetCellPosition(txtSubstratzustand, New TableLayoutPanelCellPosition(1, rowCount))
            tlpArt.SetColumnSpan(txtSubstratzustand, 2)
            rowCount += 1

        Else

            lblSubstrat.Visible = False
            txtSubstrat.Visible = False
            txtSubstratzustand.Visible = False

        End If


        ' The same two variables are reused a second time for the Trägerbaum and Deckungsgrad
        ' options, which again apply only to Pflanzen and Pilze.
        Select Case Me.ID_Kategorie
            Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Pilze

                isSHapeInfoEnabled = Optionen.ViewControlSettings.IsTraegerbaum
                isSubstratZustand = Optionen.ViewControlSettings.IsDeckungsgrad

            Case Else

                isSHapeInfoEnabled = False
                isSubstratZustand = False

        End Select

        If isSHapeInfoEnabled = True And isSubstratZustand = True Then

            ' With both shown, Deckungsgrad goes into column 2 with a 3-pixel gap; alone, it moves
            ' into column 1 with margin 0, as Substratzustand does above.
            lblTraegerbaum.Text = "Trägerbaum/Deckung"
            lblTraegerbaum.Visible = True
            txtTraegerbaum.Visible = True
            txtDeckungsgrad.Visible = True
            txtDeckungsgrad.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)

            tlpArt.SetCellPosition(lblTraegerbaum, New TableLayoutPanelCellPosition(0, rowCount))
            tlpArt.SetCellPosition(txtTraegerbaum, New TableLayoutPanelCellPosition(1, rowCount))
            tlpArt.SetCellPosition(txtDeckungsgrad, New TableLayoutPanelCellPosition(2, rowCount))
            tlpArt.SetColumnSpan(txtTraegerbaum, 1)
            tlpArt.SetColumnSpan(txtDeckungsgrad, 1)
            rowCount += 1

        ElseIf isSHapeInfoEnabled = True And isSubstratZustand = False Then

            lblTraegerbaum.Text = "Trägerbaum"
            lblTraegerbaum.Visible = True
            txtTraegerbaum.Visible = True
            txtDeckungsgrad.Visible = False

            tlpArt.SetCellPosition(lblTraegerbaum, New TableLayoutPanelCellPosition(0, rowCount))
            tlpArt.SetCellPosition(txtTraegerbaum, New TableLayoutPanelCellPosition(1, rowCount))
            tlpArt.SetColumnSpan(txtTraegerbaum, 2)
            rowCount += 1

        ElseIf isSHapeInfoEnabled = False And isSubstratZustand = True Then

            lblTraegerbaum.Text = "Deckungsgrad"
            lblTraegerbaum.Visible = True
            txtTraegerbaum.Visible = False
            txtDeckungsgrad.Visible = True
            txtDeckungsgrad.Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)

            tlpArt.SetCellPosition(lblTraegerbaum, New TableLayoutPanelCellPosition(0, rowCount))
            tlpArt.SetCellPosition(txtDeckungsgrad, New TableLayoutPanelCellPosition(1, rowCount))
            tlpArt.SetColumnSpan(txtDeckungsgrad, 2)
            rowCount += 1

        Else

            lblTraegerbaum.Visible = False
            txtTraegerbaum.Visible = False
            txtDeckungsgrad.Visible = False

        End If

        ' Genauigkeit/Anzahl is always shown and always uses a row, so a species panel has at
        ' least five rows counting row 0, and rowCount is at least 5 from here on.
        lblAnzahlEinheit.Text = "Genauigkeit/Anzahl"
        lblAnzahlEinheit.Visible = True
        txtGenauigkeitAnzahl.Visible = True
        Anzahl.Visible = True

        tlpArt.SetCellPosition(lblAnzahlEinheit, New TableLayoutPanelCellPosition(0, rowCount))
        tlpArt.SetCellPosition(txtGenauigkeitAnzahl, New TableLayoutPanelCellPosition(1, rowCount))
        tlpArt.SetCellPosition(Anzahl, New TableLayoutPanelCellPosition(2, rowCount))

        tlpArt.SetColumnSpan(txtGenauigkeitAnzahl, 1)
        tlpArt.SetColumnSpan(Anzahl, 1)
        rowCount += 1

        ' IsEinheit und NAchweisSicherheit

        Dim isEinheit As Boolean = Optionen.ViewControlSettings.IsEinheit
        ' Einheit can be forced visible by its required flag, while Nachweissicherheit depends
        ' only on IsShowNachweissicherheit.
        If Optionen.RequiredFields.Einheit = True Then isEinheit = True

        ' One label covers both editors: its text names the shown fields, and the row is skipped
        ' entirely only when both are off.
        If isEinheit = True AndAlso Me.IsShowNachweissicherheit = True Then

            lblEinheit.Text = "Einheit/Nachweiss."
            lblEinheit.Visible = True
            txtEinheit.Visible = True
            txtNachweissicherheit.Visible = True

            tlpArt.SetCellPosition(lblEinheit, New TableLayoutPanelCellPosition(0, rowCount))
            tlpArt.SetCellPosition(txtEinheit, New TableLayoutPanelCellPosition(1, rowCount))
            tlpArt.SetCellPosition(txtNachweissicherheit, New TableLayoutPanelCellPosition(2, rowCount))

            tlpAllgemein.SetColumnSpan(txtEinheit, 1)
            tlpAllgemein.SetColumnSpan(txtNachweissicherheit, 1)

            rowCount += 1

        ElseIf isEinheit = True AndAlso Me.IsShowNachweissicherheit = False Then

            lblEinheit.Text = "Einheit"
            lblEinheit.Visible = True
            txtEinheit.Visible = True
            txtNachweissicherheit.Visible = False

            tlpArt.SetCellPosition(lblEinheit, New TableLayoutPanelCellPosition(0, rowCount))
            tlpArt.SetCellPosition(txtEinheit, New TableLayoutPanelCellPosition(1, rowCount))

            tlpAllgemein.SetColumnSpan(txtEinheit, 2)

            rowCount += 1

        ElseIf isEinheit = False AndAlso Me.IsShowNachweissicherheit = True Then

            lblEinheit.Text = "Nachweissicherheit"
            lblEinheit.Visible = True
            txtEinheit.Visible = False
            txtNachweissicherheit.Visible = True

            tlpArt.SetCellPosition(lblEinheit, New TableLayoutPanelCellPosition(0, rowCount))
            tlpArt.SetCellPosition(txtNachweissicherheit, New TableLayoutPanelCellPosition(1, rowCount))

            tlpAllgemein.SetColumnSpan(txtNachweissicherheit, 2)

            rowCount += 1


        Else

            lblEinheit.Visible = False
            txtEinheit.Visible = False
            txtNachweissicherheit.Visible = False

        End If

        ' Starts True, so without a _Beobachtung the two count editors stay visible with whatever
        ' caption the label already had.
        Dim isMaennlichWeiblich As Boolean = True
        If Not _Beobachtung Is Nothing Then
            Select Case _Beobachtung.ID_Kategorie
                Case clsEnums.eKategorie.Pflanzen, clsEnums.eKategorie.Pilze
                    ' For Pflanzen and Pilze, the same two editors hold flowering and
                    ' non-flowering counts under a different option and caption. Every other
                    ' category uses the male/female option.
                    isMaennlichWeiblich = Optionen.ViewControlSettings.IsAnzahlBluehend
                    lblAnzahlMaennlichWeiblich.Text = "Anzahl blühend/n.blühend"
                    lblAnzahlMaennlichWeiblich.Refresh()

                Case Else
                    isMaennlichWeiblich = Optionen.ViewControlSettings.IsAnzahlMaennlichWeiblich
                    lblAnzahlMaennlichWeiblich.Text = "Anzahl männl/weibl"
                    lblAnzahlMaennlichWeiblich.Refresh()
            End Select
        End If

        txtAnzahlMaennlich.Visible = isMaennlichWeiblich
        txtAnzahlWeiblich.Visible = isMaennlichWeiblich


        ' The label is placed in column 0 and the two count editors in columns 1 and 2; the row is
        ' only counted when the pair is shown.
        If isMaennlichWeiblich Then

            lblAnzahlMaennlichWeiblich.Visible = True

            txtAnzahlMaennlich.Visible = True
            txtAnzahlWeiblich.Visible = True

            tlpArt.SetCellPosition(lblAnzahlMaennlichWeiblich, New TableLayoutPanelCellPosition(0, rowCount))
            tlpArt.SetCellPosition(txtAnzahlMaennlich, New TableLayoutPanelCellPosition(1, rowCount))
            tlpArt.SetCellPosition(txtAnzahlWeiblich, New TableLayoutPanelCellPosition(2, rowCount))
            rowCount += 1

        Else

            lblAnzahlMaennlichWeiblich.Visible = False
            txtAnzahlMaennlich.Visible = False
            txtAnzahlWeiblich.Visible = False

        End If

        lblDetails.Visible = Optionen.ViewControlSettings.IsAnzahlDetails
        txtDetails.Visible = Optionen.ViewControlSettings.IsAnzahlDetails

        ' Details is positioned whether or not it is visible, but the row is counted only when it
        ' is shown, so a hidden Details adds no height.
        tlpArt.SetCellPosition(lblDetails, New TableLayoutPanelCellPosition(0, rowCount))
        tlpArt.SetCellPosition(txtDetails, New TableLayoutPanelCellPosition(1, rowCount))

        If txtDetails.Visible = True Then rowCount += 1

        ' Container row 1 takes the taller of the species and location counts. With species at its
        ' minimum of 5 and location at its minimum of 4, the height is 5 × 24 + 57 = 177. With
        ' location at 7, it becomes 7 × 24 + 57 = 225.
        If rowCount < maxZeilenOrt Then
            tlpContainer.RowStyles(1).Height = maxZeilenOrt * 24 + 57
        Else
            tlpContainer.RowStyles(1).Height = rowCount * 24 + 57
        End If


        ' Bemerkung
        HeaderBemerkungen.ValuesPrimary.Heading = "Bemerkungen"
        ' The remarks editor keeps a 1-pixel right margin and no other spacing.
        txtBemerkung.Margin = New System.Windows.Forms.Padding(0, 0, 1, 0)
        txtBemerkung.Refresh()
        ' The panels are resumed before the control itself, so the final ResumeLayout(True) on the
        ' control lays everything out once with all cell positions already set.
        tlpAllgemein.ResumeLayout()
        tlpOrt.ResumeLayout()
        tlpArt.ResumeLayout()

        Me.ResumeLayout(True)
    End Sub


#End Region


End Class
#Enable Warning BC42353 ' Funktion ist nicht zulässig, da eine ungültige Rückgabeanweisung vorhanden ist.
#Enable Warning BC42105 ' Function-Endfunktion ohne Rückgabewert
