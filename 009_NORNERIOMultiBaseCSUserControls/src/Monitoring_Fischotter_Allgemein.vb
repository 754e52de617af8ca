' Lays out, colours and validates the general input fields of an otter observation record: date,
' month/year, observers, source, origin, quality, release, usage, site, tolerance, coordinates and
' shape info. Setting Application stores the application object and runs InitControl, which builds
' the date context menu. RefreshDesign, RefreshBackColors, the menu handler and the validators all
' read through _App, so Application must be set before any of them runs. RefreshDesign places the
' optional rows into the four-column table tlpAllgemein from the view and required-field options,
' then reports the needed height through SetSplitterDistance. The Validating handlers check the
' date and month text and keep the month in step with the date, while a few child-control events
' are passed on to the host.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses

Public Class Monitoring_Fischotter_Allgemein

    Private Const cRegistryName As String = "UserControls." & "Monitoring_Fischotter_Allgemein"

    ''' <summary>
    ''' Stays Nothing until a non-null Application is assigned; Optionen and every handler that
    ''' touches _App fail until then.
    ''' </summary>
    Private _App As clsApplication = Nothing


    ''' <summary>
    ''' One menu instance is shared by the right-click menu of txtDatum and by its button
    ''' (txtDatum_ButtonClick); CreateContextMenu refills it.
    ''' </summary>
    Private WithEvents _ContextMenu_Datum As New ContextMenuStrip


    ''' <summary>
    ''' Raised only when txtMonat reports a change; see txtMonat_ValueChanged.
    ''' </summary>
    Public Event ValueChanged(Sender As Object)
    ''' <summary>
    ''' Raised only for the button of txtOrtsbezeichnung.
    ''' </summary>
    Public Event ButtonClick(Sender As Object)

    ''' <summary>
    ''' Raised only for key events of txtOrtsbezeichnung.
    ''' </summary>
    Public Event ControlKeyDown(Sender As Object, e As KeyEventArgs)

    ''' <summary>
    ''' Die oberen Steuerelemente werden per fixer Grösse gesetzt. Uns wird dies über dieses Event mitgeteilt
    ''' </summary>
    ''' <param name="SplitterDistance"></param>
    ''' <remarks></remarks>
    Public Event SetSplitterDistance(SplitterDistance As Integer)

    ''' <summary>
    ''' Each menu item is created with one of these ids, and Menu_Clicked converts the item's Tag
    ''' back to Integer and branches on it, so the three values must stay numeric and distinct.
    ''' </summary>
    Private Const cMenu_Datum_Heute As Integer = 100001
    Private Const cMenu_Datum_Calender As Integer = 100002
    Private Const cMenu_Datum_Delete As Integer = 100003

    ''' <summary>
    ''' Dereferences _App without a check, so it throws while Application is still unset.
    ''' </summary>
    Private ReadOnly Property Optionen As clsOptionen
        Get
            Return _App.Optionen
        End Get
    End Property

    Public Property Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication
        Get
            Return _App
        End Get
        Set(value As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
            ' Assigning Nothing is ignored: the previous application object stays and InitControl
            ' is not run again.
            If value Is Nothing Then Exit Property

            _App = value
            ' Every non-null assignment runs InitControl again; CreateContextMenu clears the items
            ' first, so repeated assignment does not duplicate menu entries.
            InitControl()

        End Set
    End Property

    Public Sub InitControl()
        Me.txtDatum.ContextMenuStrip = _ContextMenu_Datum
        ' Month text has the form month/year, at most two month digits, a slash and four year
        ' digits: 2 + 1 + 4 = 7 characters.
        txtMonat.MaxLength = 7
        txtShapeInfo.TextReadOnlyColor = Color.Black
        txtOrtsbezeichnung.TextReadOnlyColor = Color.Black

        CreateContextMenu()

    End Sub

    Private Sub CreateContextMenu()

        With _ContextMenu_Datum
            ' Clearing first makes the rebuild repeatable, because Application may be set more
            ' than once.
            .Items.Clear()
            .DropShadowEnabled = True
            .LayoutStyle = ToolStripLayoutStyle.Table
            .ShowImageMargin = True
            .ShowItemToolTips = True
        End With

        ' All three items route to Menu_Clicked, which identifies the item by its numeric id
        ' rather than by its text.
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum,
                                                        cMenu_Datum_Heute.ToString, "Heute",
                                                        cMenu_Datum_Heute, Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text,
                                                        AddressOf Menu_Clicked, Keys.None)
        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum,
                                                        cMenu_Datum_Calender.ToString, "Kalender",
                                                        cMenu_Datum_Calender, Nothing, "Kalender...", ToolStripItemDisplayStyle.Text,
                                                        AddressOf Menu_Clicked, Keys.None)

        _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum,
                                                        cMenu_Datum_Delete.ToString, "Datum löschen",
                                                        cMenu_Datum_Delete, Nothing, "Datum löschen", ToolStripItemDisplayStyle.Text,
                                                        AddressOf Menu_Clicked, Keys.None)

        txtDatum.ContextMenuInt = _ContextMenu_Datum


    End Sub


    ''' <summary>
    ''' sTag lets a caller trigger a menu action without a menu item; when it is empty or blank the
    ''' id is read from the sender's Tag instead, and a non-numeric id ends the call without any
    ''' action.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")

        Dim oTag As Object = Nothing

        ' Any open list popup is closed before the date changes or the modal picker opens.
        Me.CloseCombos()

        If sTag.Trim = "" Then
            Dim oMenuStripClick As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
            If oMenuStripClick IsNot Nothing Then oTag = oMenuStripClick.Tag
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTag) Then Exit Sub
        Else
            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then Exit Sub
            oTag = sTag
        End If

        ' Processes pending window messages, such as the closing menu repainting, before the date
        ' is changed or a modal dialog is shown.
        System.Windows.Forms.Application.DoEvents()

        ' An id that matches none of the three constants falls through and does nothing.
        Select Case CInt(oTag)
            Case cMenu_Datum_Heute
                ' Sets date and month together; the month has no leading zero, so month 3 gives
                ' "3/" followed by the four-digit year.
                txtDatum.Value = Now.Date.ToString("dd.MM.yyyy")
                txtMonat.Value = Now.Month & "/" & Now.Year
            Case cMenu_Datum_Calender
                ShowDatePicker()
            Case cMenu_Datum_Delete
                ' Only the date is cleared; txtMonat keeps its last value.
                txtDatum.Value = ""
        End Select

    End Sub


    ''' <summary>
    ''' Close all openes Comboboxes
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CloseCombos()

        ' Each popup field needs its own line here; a field that is not listed stays open when
        ' Menu_Clicked calls this method.
        txtArtDerBeobachtung.ClosePopup(False)
        txtBeobachter.ClosePopup(False)
        txtBestimmer.ClosePopup(False)
        txtHerkunft.ClosePopup(False)
        txtQualitaet.ClosePopup(False)
        txtQuelle.ClosePopup(False)
        txtSammlung.ClosePopup(False)
        txtToleranz.ClosePopup(False)
        txtHerausgabe.ClosePopup(False)
        txtVerwendung.ClosePopup(False)

    End Sub

    Public Sub RefreshDesign()

        ' While the control is hidden nothing is rearranged and no height is reported, so the host
        ' must call this again once the control is visible.
        If Not Me.Visible Then Exit Sub

        ' Layout is suspended on both the control and the table so that the many SetCellPosition
        ' and SetColumnSpan calls below produce one layout pass at the end.
        Me.SuspendLayout()
        tlpAllgemein.SuspendLayout()

        ' Rows 0 and 1 are fixed, so the rows placed here start at row 2; every block below either
        ' uses the current row and increments it or leaves it unchanged when all its fields are
        ' hidden.
        Dim iRowPosition As Integer = 2 'Da die for Datum,Monat, Art der Beobachtung ist, ziemlich fix

        Dim bShowBestimmer As Boolean = Optionen.ViewControlSettingsFischotter.IsBestimmer

        ' A required field is always shown, whatever its view setting; the same override is
        ' applied to Quelle, Herkunft, Qualitaet, Herausgabe and Verwendung below.
        If Optionen.RequiredFields.Bestimmer Then
            bShowBestimmer = True
        End If

        tlpAllgemein.SetCellPosition(lblBeobachter, New TableLayoutPanelCellPosition(0, iRowPosition))
        tlpAllgemein.SetCellPosition(txtBeobachter, New TableLayoutPanelCellPosition(1, iRowPosition))
        ' The grid is label, field, label, field: txtBeobachter spans one column when Bestimmer
        ' shares the row and columns 1 to 3 when it is alone.
        tlpAllgemein.SetColumnSpan(txtBeobachter, IIf(bShowBestimmer, 1, 3))


        'Bestimmer per Checkbox ein-/ausblenden
        txtBestimmer.Visible = bShowBestimmer
        lblBestimmer.Visible = bShowBestimmer

        ' A hidden Bestimmer keeps its previous cell but takes no space because it is invisible.
        If bShowBestimmer Then

            tlpAllgemein.SetCellPosition(lblBestimmer, New TableLayoutPanelCellPosition(2, iRowPosition))
            tlpAllgemein.SetCellPosition(txtBestimmer, New TableLayoutPanelCellPosition(3, iRowPosition))

        End If

        'Zeile fertig

        iRowPosition += 1

        'Weitere Beobachter
        txtWeitereBeobachter.Visible = Optionen.ViewControlSettingsFischotter.IsWeitereBeobachter
        lblWeitereBeobachter.Visible = Optionen.ViewControlSettingsFischotter.IsWeitereBeobachter

        ' Weitere Beobachter takes a row of its own only when its view setting is on; it has no
        ' required-field override.
        If Optionen.ViewControlSettingsFischotter.IsWeitereBeobachter Then

            tlpAllgemein.SetCellPosition(lblWeitereBeobachter, New TableLayoutPanelCellPosition(0, iRowPosition))
            tlpAllgemein.SetCellPosition(txtWeitereBeobachter, New TableLayoutPanelCellPosition(1, iRowPosition))

            iRowPosition += 1 'Zeile "Belegt"

        End If

        'Quelle/Sammlung
        Dim bQuelle As Boolean = Optionen.ViewControlSettingsFischotter.IsQuelle
        Dim bSammlung As Boolean = Optionen.ViewControlSettingsFischotter.IsSammlung

        ' Only Quelle can be forced by a required flag; Sammlung depends on its view setting
        ' alone.
        If Optionen.RequiredFields.Quelle Then
            bQuelle = True
        End If

        txtQuelle.Visible = bQuelle
        lblQuelle.Visible = bQuelle

        txtSammlung.Visible = bSammlung
        lblSammlung.Visible = bSammlung

        ' With both shown they share one row; with one shown it moves to column 0 and spans 3
        ' columns; with neither the row counter stays unchanged.
        If bSammlung And bQuelle Then

            tlpAllgemein.SetCellPosition(lblQuelle, New TableLayoutPanelCellPosition(0, iRowPosition))
            tlpAllgemein.SetCellPosition(txtQuelle, New TableLayoutPanelCellPosition(1, iRowPosition))
            tlpAllgemein.SetCellPosition(lblSammlung, New TableLayoutPanelCellPosition(2, iRowPosition))
            tlpAllgemein.SetCellPosition(txtSammlung, New TableLayoutPanelCellPosition(3, iRowPosition))

            tlpAllgemein.SetColumnSpan(txtQuelle, 1)
            tlpAllgemein.SetColumnSpan(txtSammlung, 1)

            ' The extra left margin of 12 separates the right-hand pair from the left pair; in
            ' column 0 the label goes back to a margin of 3.
            lblSammlung.Margin = New Padding(12, 0, 0, 0)

            iRowPosition += 1

        ElseIf bSammlung And Not bQuelle Then

            tlpAllgemein.SetCellPosition(lblSammlung, New TableLayoutPanelCellPosition(0, iRowPosition))
            tlpAllgemein.SetCellPosition(txtSammlung, New TableLayoutPanelCellPosition(1, iRowPosition))
            tlpAllgemein.SetColumnSpan(txtSammlung, 3)

            lblSammlung.Margin = New Padding(3, 0, 0, 0)

            iRowPosition += 1

        ElseIf bQuelle And Not bSammlung Then

            tlpAllgemein.SetCellPosition(lblQuelle, New TableLayoutPanelCellPosition(0, iRowPosition))
            tlpAllgemein.SetCellPosition(txtQuelle, New TableLayoutPanelCellPosition(1, iRowPosition))

            tlpAllgemein.SetColumnSpan(txtQuelle, 3)
            lblSammlung.Margin = New Padding(12, 0, 0, 0)

            iRowPosition += 1

        End If

        'Herkunft/Qualität
        Dim bHerkunft As Boolean = Optionen.ViewControlSettingsFischotter.IsHerkunft
        Dim bQualitaet As Boolean = Optionen.ViewControlSettingsFischotter.IsQualitaet

        If Optionen.RequiredFields.Herkunft Then
            bHerkunft = True
        End If

        If Optionen.RequiredFields.Qualitaet Then
            bQualitaet = True
        End If

        txtHerkunft.Visible = bHerkunft
        lblHerkunft.Visible = bHerkunft

        txtQualitaet.Visible = bQualitaet
        lblQualitaet.Visible = bQualitaet

        ' Same sharing rule as Quelle and Sammlung: both in one row, a single one spanning 3
        ' columns, neither using no row.
        If bHerkunft And bQualitaet Then

            tlpAllgemein.SetCellPosition(lblHerkunft, New TableLayoutPanelCellPosition(0, iRowPosition))
            tlpAllgemein.SetCellPosition(txtHerkunft, New TableLayoutPanelCellPosition(1, iRowPosition))
            tlpAllgemein.SetCellPosition(lblQualitaet, New TableLayoutPanelCellPosition(2, iRowPosition))
            tlpAllgemein.SetCellPosition(txtQualitaet, New TableLayoutPanelCellPosition(3, iRowPosition))

            tlpAllgemein.SetColumnSpan(txtHerkunft, 1)
            tlpAllgemein.SetColumnSpan(txtQualitaet, 1)

            lblQualitaet.Margin = New Padding(12, 0, 0, 0)

            iRowPosition += 1

        ElseIf bHerkunft And Not bQualitaet Then

            tlpAllgemein.SetCellPosition(lblHerkunft, New TableLayoutPanelCellPosition(0, iRowPosition))
            tlpAllgemein.SetCellPosition(txtHerkunft, New TableLayoutPanelCellPosition(1, iRowPosition))
            tlpAllgemein.SetColumnSpan(txtHerkunft, 3)
            lblQualitaet.Margin = New Padding(12, 0, 0, 0)

            iRowPosition += 1


        ElseIf bQualitaet And Not bHerkunft Then

            tlpAllgemein.SetCellPosition(lblQualitaet, New TableLayoutPanelCellPosition(0, iRowPosition))
            tlpAllgemein.SetCellPosition(txtQualitaet, New TableLayoutPanelCellPosition(1, iRowPosition))
            tlpAllgemein.SetColumnSpan(txtQualitaet, 3)
            lblQualitaet.Margin = New Padding(3, 0, 0, 0)

            iRowPosition += 1

        End If

        'Herausgabe/Verwendung

        Dim bHerausgabe As Boolean = Optionen.ViewControlSettingsFischotter.IsHerausgabe
        Dim bVerwendung As Boolean = Optionen.ViewControlSettingsFischotter.IsVerwendung

        If Optionen.RequiredFields.Herausgabe Then
            bHerausgabe = True
        End If

        If Optionen.RequiredFields.Verwendung Then
            bVerwendung = True
        End If

        txtHerausgabe.Visible = bHerausgabe
        lblHerausgabe.Visible = bHerausgabe

        txtVerwendung.Visible = bVerwendung
        lblVerwendung.Visible = bVerwendung

        ' Same sharing rule again; each of the two fields can be forced visible by its own
        ' required flag.
        If bHerausgabe And bVerwendung Then

            tlpAllgemein.SetCellPosition(lblHerausgabe, New TableLayoutPanelCellPosition(0, iRowPosition))
            tlpAllgemein.SetCellPosition(txtHerausgabe, New TableLayoutPanelCellPosition(1, iRowPosition))
            tlpAllgemein.SetCellPosition(lblVerwendung, New TableLayoutPanelCellPosition(2, iRowPosition))
            tlpAllgemein.SetCellPosition(txtVerwendung, New TableLayoutPanelCellPosition(3, iRowPosition))

            tlpAllgemein.SetColumnSpan(txtHerausgabe, 1)
            tlpAllgemein.SetColumnSpan(txtVerwendung, 1)

            lblVerwendung.Margin = New Padding(12, 0, 0, 0)

            iRowPosition += 1

        ElseIf bHerausgabe And Not bVerwendung Then

            tlpAllgemein.SetCellPosition(lblHerausgabe, New TableLayoutPanelCellPosition(0, iRowPosition))
            tlpAllgemein.SetCellPosition(txtHerausgabe, New TableLayoutPanelCellPosition(1, iRowPosition))
            tlpAllgemein.SetColumnSpan(txtHerausgabe, 3)
            lblVerwendung.Margin = New Padding(12, 0, 0, 0)

            iRowPosition += 1


        ElseIf bVerwendung And Not bHerausgabe Then

            tlpAllgemein.SetCellPosition(lblVerwendung, New TableLayoutPanelCellPosition(0, iRowPosition))
            tlpAllgemein.SetCellPosition(txtVerwendung, New TableLayoutPanelCellPosition(1, iRowPosition))
            tlpAllgemein.SetColumnSpan(txtVerwendung, 3)
            lblVerwendung.Margin = New Padding(3, 0, 0, 0)

            iRowPosition += 1

        End If

        'Fundort 
        tlpAllgemein.SetCellPosition(lblFundort, New TableLayoutPanelCellPosition(0, iRowPosition))
        ' The site row is always placed and always counted, with txtOrtsbezeichnung spanning
        ' columns 1 to 3.
        tlpAllgemein.SetCellPosition(txtOrtsbezeichnung, New TableLayoutPanelCellPosition(1, iRowPosition))
        tlpAllgemein.SetColumnSpan(txtOrtsbezeichnung, 3)

        'Zeile fertig
        iRowPosition += 1

        'Toleranz/Koordinaten
        'Fundort und Koordinaten durch die Ansicht festgelegt -> Nicht mehr
        txtKoordinaten.Visible = Optionen.ViewControlSettingsFischotter.IsKoordinaten
        lblKoordinaten.Visible = Optionen.ViewControlSettingsFischotter.IsKoordinaten

        ' Tolerance is always shown; with coordinates it shares the row and spans one column,
        ' without them it spans 3. Either branch adds exactly one row.
        If Optionen.ViewControlSettingsFischotter.IsKoordinaten Then

            tlpAllgemein.SetCellPosition(lblToleranz, New TableLayoutPanelCellPosition(0, iRowPosition))
            tlpAllgemein.SetCellPosition(txtToleranz, New TableLayoutPanelCellPosition(1, iRowPosition))
            tlpAllgemein.SetCellPosition(lblKoordinaten, New TableLayoutPanelCellPosition(2, iRowPosition))
            tlpAllgemein.SetCellPosition(txtKoordinaten, New TableLayoutPanelCellPosition(3, iRowPosition))

            tlpAllgemein.SetColumnSpan(txtToleranz, 1)

            iRowPosition += 1


        Else

            tlpAllgemein.SetCellPosition(lblToleranz, New TableLayoutPanelCellPosition(0, iRowPosition))
            tlpAllgemein.SetCellPosition(txtToleranz, New TableLayoutPanelCellPosition(1, iRowPosition))
            tlpAllgemein.SetColumnSpan(txtToleranz, 3)

            iRowPosition += 1

        End If

        'Shape-Info
        Dim bShapeInfo As Boolean = Optionen.ViewControlSettingsFischotter.IsShapeInformationen

        ' The nested If queries CanGetShapeInfo only when the view option is on, and shape info is
        ' shown only when both are true.
        If bShapeInfo Then
            bShapeInfo = _App.ShapeInfo.CanGetShapeInfo
        End If

        txtShapeInfo.Visible = bShapeInfo
        lblShapeInfo.Visible = bShapeInfo

        If bShapeInfo Then

            tlpAllgemein.SetCellPosition(lblShapeInfo, New TableLayoutPanelCellPosition(0, iRowPosition))
            tlpAllgemein.SetCellPosition(txtShapeInfo, New TableLayoutPanelCellPosition(1, iRowPosition))

            iRowPosition += 1

        End If

        ' The row count used for the height is at least 9. Traced: with every optional block
        ' hidden the counter ends at 5 (Beobachter, site and tolerance rows after the two fixed
        ' ones) and is raised to 9; with everything shown it ends at 10.
        If iRowPosition < 9 Then iRowPosition = 9 'Mindestens 9 Zeilen anzeigen

        ' Height is rows times 24 plus 51: 9 rows give 9 * 24 + 51 = 267, the maximum of 10 rows
        ' gives 291.
        RaiseEvent SetSplitterDistance(iRowPosition * 24 + 51)

        tlpAllgemein.ResumeLayout()
        ' Passing True makes the control perform the pending layout at once instead of waiting for
        ' the next layout event.
        Me.ResumeLayout(True)

    End Sub


    ''' <summary>
    ''' Unlike RefreshDesign this runs even when the control is hidden, and it needs _App to be set.
    ''' </summary>
    Public Sub RefreshBackColors()

        ' A field gets EingabeRequiredFieldColor only when marking is switched on and its own
        ' RequiredFields flag is set, otherwise plain white; switching marking off therefore turns
        ' every listed field white. txtWeitereBeobachter and txtSammlung are not coloured here.
        Dim bRequiredFieldsVisible As Boolean = Optionen.ViewSettings.IsMarkRequiredControls
        Dim bRequiredFieldActive As Boolean = Optionen.ViewSettings.IsMarkActiveControl

        'Farbanpassung
        txtArtDerBeobachtung.TextBackColor = If(bRequiredFieldsVisible And Optionen.RequiredFields.Beobachter,
                                          _App.System.EingabeRequiredFieldColor, Color.White)
        txtBeobachter.TextBackColor = If(bRequiredFieldsVisible And Optionen.RequiredFields.Beobachter,
                                          _App.System.EingabeRequiredFieldColor, Color.White)
        txtBestimmer.TextBackColor = If(bRequiredFieldsVisible And Optionen.RequiredFields.Bestimmer,
                                          _App.System.EingabeRequiredFieldColor, Color.White)
        txtHerausgabe.TextBackColor = If(bRequiredFieldsVisible And Optionen.RequiredFields.Herausgabe,
                                          _App.System.EingabeRequiredFieldColor, Color.White)
        txtHerkunft.TextBackColor = If(bRequiredFieldsVisible And Optionen.RequiredFields.Herkunft,
                                          _App.System.EingabeRequiredFieldColor, Color.White)
        txtMonat.TextBackColor = If(bRequiredFieldsVisible And Optionen.RequiredFields.Jahr,
                                          _App.System.EingabeRequiredFieldColor, Color.White)
        txtOrtsbezeichnung.TextBackColor = If(bRequiredFieldsVisible And Optionen.RequiredFields.Ortsbezeichnung,
                                          _App.System.EingabeRequiredFieldColor, Color.White)
        txtQualitaet.TextBackColor = If(bRequiredFieldsVisible And Optionen.RequiredFields.Qualitaet,
                                          _App.System.EingabeRequiredFieldColor, Color.White)
        txtQuelle.TextBackColor = If(bRequiredFieldsVisible And Optionen.RequiredFields.Quelle,
                                          _App.System.EingabeRequiredFieldColor, Color.White)
        txtToleranz.TextBackColor = If(bRequiredFieldsVisible And Optionen.RequiredFields.Toleranz,
                                          _App.System.EingabeRequiredFieldColor, Color.White)
        txtVerwendung.TextBackColor = If(bRequiredFieldsVisible And Optionen.RequiredFields.Verwendung,
                                          _App.System.EingabeRequiredFieldColor, Color.White)
        txtKoordinaten.TextBackColor = If(bRequiredFieldsVisible And Optionen.RequiredFields.Koordinaten,
                                          _App.System.EingabeRequiredFieldColor, Color.White)
        txtDatum.TextBackColor = If(bRequiredFieldsVisible And Optionen.RequiredFields.Datum,
                                    _App.System.EingabeRequiredFieldColor, Color.White)

        txtMonat.TextBackColor = If(bRequiredFieldsVisible And Optionen.RequiredFields.Jahr,
                                    _App.System.EingabeRequiredFieldColor, Color.White)

        'Aktiver Farbe setzen
        txtArtDerBeobachtung.IsShowActiveBackColor = bRequiredFieldActive
        ' The active colour is assigned whether or not the flag is on, so only
        ' IsShowActiveBackColor decides whether the focused field is highlighted.
        txtArtDerBeobachtung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtDatum.IsShowActiveBackColor = bRequiredFieldActive
        txtDatum.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtBeobachter.IsShowActiveBackColor = bRequiredFieldActive
        txtBeobachter.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtBestimmer.IsShowActiveBackColor = bRequiredFieldActive
        txtBestimmer.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtWeitereBeobachter.IsShowActiveBackColor = bRequiredFieldActive
        txtWeitereBeobachter.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtHerausgabe.IsShowActiveBackColor = bRequiredFieldActive
        txtHerausgabe.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtHerkunft.IsShowActiveBackColor = bRequiredFieldActive
        txtHerkunft.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtMonat.IsShowActiveBackColor = bRequiredFieldActive
        txtMonat.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtOrtsbezeichnung.IsShowActiveBackColor = bRequiredFieldActive
        txtOrtsbezeichnung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtQualitaet.IsShowActiveBackColor = bRequiredFieldActive
        txtQualitaet.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtQuelle.IsShowActiveBackColor = bRequiredFieldActive
        txtQuelle.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtSammlung.IsShowActiveBackColor = bRequiredFieldActive
        txtSammlung.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtToleranz.IsShowActiveBackColor = bRequiredFieldActive
        txtToleranz.TextActiveBackColor = _App.System.EingabeActiveFieldColor

        txtVerwendung.IsShowActiveBackColor = bRequiredFieldActive
        txtVerwendung.TextActiveBackColor = _App.System.EingabeActiveFieldColor


        txtMonat.IsShowActiveBackColor = bRequiredFieldActive
        txtMonat.TextActiveBackColor = _App.System.EingabeActiveFieldColor


        txtKoordinaten.IsShowActiveBackColor = bRequiredFieldActive
        txtKoordinaten.TextActiveBackColor = _App.System.EingabeActiveFieldColor

    End Sub


    Private Sub ShowDatePicker()

        Dim frm As New NORNERIO.Standard.Components.Forms.frmDatePicker
        ' Starts from txtDatum's Location converted to screen coordinates through this control.
        Dim ptCoord As Point = Me.PointToScreen(txtDatum.Location)

        ' Moves right by the label width minus 4 so the picker lines up with the input part, and
        ' down by the field height plus 42.
        ptCoord.Offset(txtDatum.LabelWidth - 4, txtDatum.Height + 42)

        With frm

            .Location = ptCoord

            ' The picker is preset only when the current text parses as a date; otherwise it keeps
            ' its own default.
            If IsDate(txtDatum.Value) Then .Datum = CDate(txtDatum.Value)

            ' The picker is modal; OK writes date and month in the same formats as the "Heute"
            ' item, and cancelling leaves both fields unchanged.
            If .ShowDialog(Me) = DialogResult.OK Then
                txtDatum.Value = frm.Datum.ToString("dd.MM.yyyy")
                txtMonat.Value = frm.Datum.Month & "/" & frm.Datum.Year
            End If

        End With

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        frm.Dispose()

    End Sub

    ''' <summary>
    ''' Passes txtOrtsbezeichnung's key events to the host unchanged, with the original sender.
    ''' </summary>
    Private Sub Textbox_ControlKeyDown(ByVal Sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtOrtsbezeichnung.ControlKeyDown

        RaiseEvent ControlKeyDown(Sender, e)

    End Sub

    Private Sub Textbox_ButtonClick(Sender As Object) Handles txtOrtsbezeichnung.ButtonClick

        RaiseEvent ButtonClick(Sender)

    End Sub

    ''' <summary>
    ''' Dots are removed before the emptiness test, so a field that holds nothing but separators
    ''' counts as empty: it is not validated and the month is left alone.
    ''' </summary>
    Private Sub txtDatum_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDatum.Validating

        If txtDatum.Value.Replace(".", "").Trim <> "" Then

            ' Checks run in order: not parseable, year before 1753, then later than Now. Each one
            ' shows a message and sets Cancel, which keeps the focus in the field.
            If Not IsDate(txtDatum.Value) Then

                MessageBox.Show("Bitte geben Sie ein gültiges Datum an.",
                                        _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                e.Cancel = True

            ElseIf CDate(txtDatum.Value).Year < 1753 Then

                MessageBox.Show("Bitte geben Sie ein gültiges Datum an." & vbNewLine &
                                "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.",
                                _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                e.Cancel = True

            ElseIf CDate(txtDatum.Value) > Now Then

                MessageBox.Show("Bitte geben Sie ein gültiges Datum an." & vbNewLine &
                                "Hinweis: Das Beobachtungsdatum darf nicht in der Zukunft liegen.",
                                _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                e.Cancel = True

            Else

                ' A valid date always overwrites the month field, so a month typed by hand is
                ' replaced whenever a date is present.
                txtMonat.Value = CDate(txtDatum.Value).Month & "/" & CDate(txtDatum.Value).Year
            End If

        End If

    End Sub

    Private Sub txtMonat_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMonat.Validating

        ' When a date is present the month is derived again by running the date check with new
        ' arguments; its Cancel result is not used, so the month field itself always passes in
        ' this case and any message comes from the date check.
        If txtDatum.Value.Replace(".", "").Trim <> "" Then
            txtDatum_Validating(Nothing, New System.ComponentModel.CancelEventArgs())
            Exit Sub
        End If

        Dim sText As String = txtMonat.Value.Trim
        Dim iMonat, iJahr As Integer

        If sText.Trim <> "" Then

            ' Parsing yields a month and a year; a month of 0 means only a year was given. Month 5
            ' with year 1990 is written back as "5/1990", month 0 with year 1990 as "1990".
            If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.GetMonatJahrFromText(sText, iMonat, iJahr) Then
                If iMonat > 0 Then
                    txtMonat.Value = iMonat & "/" & iJahr
                Else
                    txtMonat.Value = CStr(iJahr)
                End If
            Else
                ' Unparseable text shows a message and cancels, keeping the focus in txtMonat.
                MessageBox.Show("Bitte geben Sie ein gültiges Jahr an.",
                                _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                e.Cancel = True
            End If

        End If


    End Sub

    Private Sub txtDatum_ButtonClick(Sender As Object) Handles txtDatum.ButtonClick
        ' MousePosition is in screen coordinates, which is what Show expects, so the same date
        ' menu opens at the cursor.
        _ContextMenu_Datum.Show(MousePosition)
    End Sub

    Private Sub txtMonat_ValueChanged(ByVal Sender As Object) Handles txtMonat.ValueChanged
        ' Only changes to txtMonat are reported to the host as this control's ValueChanged.
        RaiseEvent ValueChanged(Sender)
    End Sub


End Class
