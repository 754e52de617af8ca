' A WinForms user control lays out and manages a four-column table of general record fields:
' observer, determiner, source, collection, origin, quality, place, tolerance, coordinates,
' territory and similar. Assigning the Application property stores the application object and runs
' InitControl, which builds the date context menu. Set it before calling RefreshDesign,
' RefreshBackColors or any menu or validation code, because they all read options and colours
' through _App without a null check. RefreshDesign places the visible fields row by row and raises
' SetSplitterDistance with a height derived from the row count. The date and month fields validate
' each other, and the date picker and menu fill both.
#Region " Imports "

Imports NORNERIO.MultiBaseCS.BaseClasses

Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components.Forms

Imports System.ComponentModel
Imports System.Windows.Forms.ToolStripItemDisplayStyle

#End Region  ' Imports 

Public Class Monitoring_Wolf_Allgemein

#Region " Members "

#Region " Konstante "

  Private Const cRegistryName As String = "UserControls.Monitoring_Wolf_Allgemein"

  ''' <summary>
  ''' Each constant is used twice: its string form is the item key, and the integer itself is the
  ''' item Tag that Menu_Clicked reads back and switches on. Values must stay unique integers, as
  ''' the note in CreateContextMenu requires.
  ''' </summary>
  Private Const cMenu_Datum_Heute As Integer = 100001
  Private Const cMenu_Datum_Calender As Integer = 100002
  Private Const cMenu_Datum_Delete As Integer = 100003

#End Region  ' Konstante 

#Region " Freie Variable "

  ''' <summary>
  ''' Holds Nothing until the Application setter receives a non-null value; Optionen,
  ''' CreateContextMenu, RefreshDesign, RefreshBackColors, ShowDatePicker and both Validating
  ''' handlers dereference it.
  ''' </summary>
  Private _App As clsApplication = Nothing

  ''' <summary>
  ''' One menu instance lives as long as the control; CreateContextMenu empties and refills it
  ''' rather than creating a new one.
  ''' </summary>
  Private WithEvents _ContextMenu_Datum As ContextMenuStrip = New ContextMenuStrip

#End Region  ' Freie Variable 

#End Region  ' Members

#Region " Constructor "

  Public Sub New()

    MyBase.New()

    InitializeComponent()

  End Sub

#End Region  ' Constructor 

#Region " Eigenschaften "

#Region " Events "

  ''' <summary>
  ''' ValueChanged, ButtonClick and ControlKeyDown forward events from inner fields, keeping the
  ''' original inner control as Sender.
  ''' </summary>
  Public Event ValueChanged(Sender As Object)
  Public Event ButtonClick(Sender As Object)
  Public Event ControlKeyDown(Sender As Object, e As System.Windows.Forms.KeyEventArgs)
  ''' <summary>
  ''' Carries the pixel height RefreshDesign computes from the number of rows it used.
  ''' </summary>
  Public Event SetSplitterDistance(SplitterDistance As Integer)

#End Region

#Region " Property: Optionen... "

  ''' <summary>
  ''' Shortcut to the options of the current application; throws if Application has not been set
  ''' yet.
  ''' </summary>
  Private ReadOnly Property Optionen() As clsOptionen
    Get
      Return _App.Optionen
    End Get
  End Property

#End Region  '  Property: Optionen... 


#End Region  ' Eigenschaften 

#Region " Properties "

#Region " App "

  Public Property Application() As clsApplication
    Get

      Return _App

    End Get
    Set(ByVal value As clsApplication)
      ' A Nothing assignment is ignored, so the previous application and the menu built for it
      ' stay in place.
      If value Is Nothing Then Exit Property

      _App = value

      ' Every non-null assignment reruns InitControl and therefore rebuilds the date menu.
      InitControl()
    End Set
  End Property

#End Region

#End Region

#Region " Methodes "

  ''' <summary>
  ''' Also called from the Application setter; it relies on _App being set because CreateContextMenu
  ''' calls into it.
  ''' </summary>
  Public Sub InitControl()

    'ab hier Oberfläche anpassen...
    txtDatum.ContextMenuStrip = _ContextMenu_Datum
    ' Seven characters fit the longest month text the control writes itself, a two-digit month, a
    ' slash and a four-digit year, e.g. "12/2020".
    txtMonat.MaxLength = 7

    txtShapeInfo.TextReadOnlyColor = System.Drawing.Color.Black
    txtOrtsbezeichnung.TextReadOnlyColor = System.Drawing.Color.Black

    ' The menu is attached to txtDatum twice: through the standard ContextMenuStrip above and
    ' through ContextMenuInt at the end of CreateContextMenu.
    CreateContextMenu()

  End Sub

  Private Sub CreateContextMenu()

    ' Achtung:
    ' ========
    ' Damit die Registrierung der Menüeinträge in der Liste funktioniert und Shortcuts gespeichert werden können,
    ' muss bei jedem Menüeinträg das Property "Tag" auf einmalige Werte vom Typ Integer gesetzt werden.
    ' Wenn "Tag" leer ist oder die Werte nicht integer sind wird der Menüeintrag CCustomizeList ignoriert

    With _ContextMenu_Datum

      ' Clearing first keeps repeated calls, one per Application assignment, from adding the three
      ' entries again.
      .Items.Clear()

      .DropShadowEnabled = True
      .LayoutStyle = ToolStripLayoutStyle.Table
      .ShowImageMargin = True
      .ShowItemToolTips = True

    End With

    ' **************************************
    ' Ansicht
    ' **************************************

    _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum,
                                                  cMenu_Datum_Heute.ToString(),
                                                  "Heute",
                                                  cMenu_Datum_Heute,
                                                  Nothing,
                                                  "Heutiges Datum verwenden",
                                                  ToolStripItemDisplayStyle.Text,
                                                  AddressOf Menu_Clicked,
                                                  Keys.None)

    ' Each entry, like the "Heute" one above, passes its constant as string key and as integer
    ' Tag, displays text only, has no shortcut and sends clicks to Menu_Clicked.
    _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum,
                                                  cMenu_Datum_Calender.ToString(),
                                                  "Kalender",
                                                  cMenu_Datum_Calender,
                                                  Nothing,
                                                  "Kalender...",
                                                  ToolStripItemDisplayStyle.Text,
                                                  AddressOf Menu_Clicked,
                                                  Keys.None)

    _App.NetObjects.Controls.AddToolStripMenuItem(_ContextMenu_Datum,
                                                  cMenu_Datum_Delete.ToString(),
                                                  "Datum löschen",
                                                  cMenu_Datum_Delete,
                                                  Nothing,
                                                  "Datum löschen",
                                                  ToolStripItemDisplayStyle.Text,
                                                  AddressOf Menu_Clicked,
                                                  Keys.None)

    'Als Kontextmenu dem Datum zuweisen
    txtDatum.ContextMenuInt = _ContextMenu_Datum

  End Sub

  ''' <summary>
  ''' Handles clicks from the date menu. When sTag is blank the integer comes from the clicked
  ''' item's Tag; otherwise sTag itself is used. A non-numeric value ends the call silently.
  ''' Example: clicking "Kalender" yields Tag 100002, which selects ShowDatePicker.
  ''' </summary>
  Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")

    Dim oTag As Object = Nothing

    ' Runs before the tag is checked, so even an ignored click closes any open lookup popup.
    CloseCombos()

    If sTag.Trim = "" Then

      If TypeOf (sender) Is ToolStripMenuItem Then
        Dim oItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        oTag = oItem.Tag
      End If

      If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(oTag) Then Exit Sub
    Else
      If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(sTag) Then Exit Sub
      oTag = sTag
    End If

    ' Lets pending window messages, such as the menu closing, be handled before the chosen action
    ' runs.
    System.Windows.Forms.Application.DoEvents()

    Select Case CInt(oTag)

      Case cMenu_Datum_Heute
        ' The date gets a two-digit day and month, but the month field gets the month without a
        ' leading zero, e.g. month 3 is written as "3/" followed by the year.
        Me.txtDatum.Value = Now.Date.ToString("dd.MM.yyyy")
        Me.txtMonat.Value = Now.Month & "/" & Now.Year

      Case cMenu_Datum_Calender
        ShowDatePicker()

      Case cMenu_Datum_Delete
        ' Only the date is cleared; txtMonat keeps its value.
        Me.txtDatum.Value = ""

    End Select

  End Sub

  ''' <summary>
  ''' Closes the popup list of each of the twelve lookup fields, always passing False.
  ''' </summary>
  Public Sub CloseCombos()

    txtBeobachter.ClosePopup(False)
    txtBestimmer.ClosePopup(False)
    txtHerkunft.ClosePopup(False)
    txtQualitaet.ClosePopup(False)
    txtQuelle.ClosePopup(False)
    txtSammlung.ClosePopup(False)
    txtNachweissicherheit.ClosePopup(False)
    txtNachweissicherheit_Erstbewertung.ClosePopup(False)
    txtTerritorium.ClosePopup(False)
    txtToleranz.ClosePopup(False)
    txtHerausgabe.ClosePopup(False)
    txtVerwendung.ClosePopup(False)

  End Sub

  ''' <summary>
  ''' Assigns grid cells, column spans and visibility from the view options, then reports the needed
  ''' height. It returns at once while the control is hidden, so it must be called again once the
  ''' control is visible. Paired rows follow one rule: if both fields are shown they take columns
  ''' 0-1 and 2-3 and the second label gets a 12-pixel left margin; if only one is shown it moves to
  ''' columns 0-1 and its box spans 3 columns.
  ''' </summary>
  Public Sub RefreshDesign()

    If Not Me.Visible Then Exit Sub

    Me.SuspendLayout()
    tlpAllgemein.SuspendLayout()

    ' iRow is always the next free row; each placed row advances it, and rows whose fields are all
    ' hidden do not.
    Dim iRow As Integer = 1
    Dim bShow1 As Boolean = False
    Dim bShow2 As Boolean = False

    ' **************************************
    ' Zeile 1: Beobachter, Bestimmer
    ' **************************************

    bShow1 = Optionen.ViewControlSettingsWolf.IsBestimmer
    ' A field marked required is shown even when the view setting hides it.
    If Optionen.RequiredFields.Bestimmer Then bShow1 = True

    tlpAllgemein.SetCellPosition(lblBeobachter, New TableLayoutPanelCellPosition(0, iRow))
    tlpAllgemein.SetCellPosition(txtBeobachter, New TableLayoutPanelCellPosition(1, iRow))
    ' Without a determiner on the same row the observer box spans columns 1-3.
    tlpAllgemein.SetColumnSpan(txtBeobachter, IIf(bShow1, 1, 3))

    txtBestimmer.Visible = bShow1
    lblBestimmer.Visible = bShow1

    If bShow1 Then

      tlpAllgemein.SetCellPosition(lblBestimmer, New TableLayoutPanelCellPosition(2, iRow))
      tlpAllgemein.SetCellPosition(txtBestimmer, New TableLayoutPanelCellPosition(3, iRow))

    End If

    iRow += 1

    ' **************************************
    ' Zeile 2: Weitere Beobachter
    ' **************************************

    txtWeitereBeobachter.Visible = Optionen.ViewControlSettingsWolf.IsWeitereBeobachter
    lblWeitereBeobachter.Visible = Optionen.ViewControlSettingsWolf.IsWeitereBeobachter

    ' This row is consumed only when the extra-observer field is shown.
    If Optionen.ViewControlSettingsWolf.IsWeitereBeobachter Then
      tlpAllgemein.SetCellPosition(lblWeitereBeobachter, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtWeitereBeobachter, New TableLayoutPanelCellPosition(1, iRow))

      iRow += 1

    End If

    ' **************************************
    ' Zeile 10: Nachweissicherheit, Erstbewertung
    ' **************************************

    tlpAllgemein.SetCellPosition(lblNachweissicherheit_Erstbewertung, New TableLayoutPanelCellPosition(0, iRow))
    ' The evidence-certainty row is always placed and always uses all four columns; the code sets
    ' no visibility for it.
    tlpAllgemein.SetCellPosition(txtNachweissicherheit_Erstbewertung, New TableLayoutPanelCellPosition(1, iRow))

    tlpAllgemein.SetCellPosition(lblNachweissicherheit, New TableLayoutPanelCellPosition(2, iRow))
    tlpAllgemein.SetCellPosition(txtNachweissicherheit, New TableLayoutPanelCellPosition(3, iRow))

    iRow += 1

    ' **************************************
    ' Zeile 9/2: Sammlung, Quelle
    ' **************************************

    bShow1 = Optionen.ViewControlSettingsWolf.IsQuelle
    bShow2 = Optionen.ViewControlSettingsWolf.IsSammlung

    ' Only the source can be forced visible as required; the collection follows its view setting
    ' alone. When both are hidden the row is skipped and their cells are left as they were.
    If Optionen.RequiredFields.Quelle Then bShow1 = True

    txtQuelle.Visible = bShow1
    lblQuelle.Visible = bShow1
    txtSammlung.Visible = bShow2
    lblSammlung.Visible = bShow2

    If bShow2 And bShow1 Then

      tlpAllgemein.SetCellPosition(lblQuelle, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtQuelle, New TableLayoutPanelCellPosition(1, iRow))

      tlpAllgemein.SetCellPosition(lblSammlung, New TableLayoutPanelCellPosition(2, iRow))
      tlpAllgemein.SetCellPosition(txtSammlung, New TableLayoutPanelCellPosition(3, iRow))

      tlpAllgemein.SetColumnSpan(txtQuelle, 1)
      tlpAllgemein.SetColumnSpan(txtSammlung, 1)

      lblSammlung.Margin = New Padding(12, 0, 0, 0)

      iRow += 1

    ElseIf bShow2 And Not bShow1 Then

      tlpAllgemein.SetCellPosition(lblSammlung, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtSammlung, New TableLayoutPanelCellPosition(1, iRow))
      tlpAllgemein.SetColumnSpan(txtSammlung, 3)

      ' The 3-pixel margin applies when the label sits in column 0; the 12-pixel margin separates
      ' a label placed in column 2.
      lblSammlung.Margin = New Padding(3, 0, 0, 0)

      iRow += 1

    ElseIf bShow1 And Not bShow2 Then

      tlpAllgemein.SetCellPosition(lblQuelle, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtQuelle, New TableLayoutPanelCellPosition(1, iRow))
      tlpAllgemein.SetColumnSpan(txtQuelle, 3)

      lblSammlung.Margin = New Padding(12, 0, 0, 0)

      iRow += 1

    End If

    ' **************************************
    ' Zeile 3: Herkunft
    ' **************************************

    bShow1 = Optionen.ViewControlSettingsWolf.IsHerkunft
    bShow2 = Optionen.ViewControlSettingsWolf.IsQualitaet

    ' Both origin and quality can be forced visible by their required flags; the three cases below
    ' match the source/collection row.
    If Optionen.RequiredFields.Herkunft Then bShow1 = True
    If Optionen.RequiredFields.Qualitaet Then bShow2 = True

    txtHerkunft.Visible = bShow1
    lblHerkunft.Visible = bShow1
    txtQualitaet.Visible = bShow2
    lblQualitaet.Visible = bShow2

    If bShow1 And bShow2 Then

      tlpAllgemein.SetCellPosition(lblHerkunft, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtHerkunft, New TableLayoutPanelCellPosition(1, iRow))

      tlpAllgemein.SetCellPosition(lblQualitaet, New TableLayoutPanelCellPosition(2, iRow))
      tlpAllgemein.SetCellPosition(txtQualitaet, New TableLayoutPanelCellPosition(3, iRow))

      tlpAllgemein.SetColumnSpan(txtHerkunft, 1)
      tlpAllgemein.SetColumnSpan(txtQualitaet, 1)

      lblQualitaet.Margin = New Padding(12, 0, 0, 0)

      iRow += 1

    ElseIf bShow1 And Not bShow2 Then

      tlpAllgemein.SetCellPosition(lblHerkunft, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtHerkunft, New TableLayoutPanelCellPosition(1, iRow))

      tlpAllgemein.SetColumnSpan(txtHerkunft, 3)
      lblQualitaet.Margin = New Padding(12, 0, 0, 0)

      iRow += 1

    ElseIf bShow2 And Not bShow1 Then

      tlpAllgemein.SetCellPosition(lblQualitaet, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtQualitaet, New TableLayoutPanelCellPosition(1, iRow))

      tlpAllgemein.SetColumnSpan(txtQualitaet, 3)
      lblQualitaet.Margin = New Padding(3, 0, 0, 0)

      iRow += 1

    End If

    ' **************************************
    ' Zeile 4: Herausgabe/Verwendung
    ' **************************************

    bShow1 = Optionen.ViewControlSettingsWolf.IsHerausgabe
    bShow2 = Optionen.ViewControlSettingsWolf.IsVerwendung

    ' Same required-field override and three-case placement as the origin/quality row.
    If Optionen.RequiredFields.Herausgabe Then bShow1 = True
    If Optionen.RequiredFields.Verwendung Then bShow2 = True

    txtHerausgabe.Visible = bShow1
    lblHerausgabe.Visible = bShow1
    txtVerwendung.Visible = bShow2
    lblVerwendung.Visible = bShow2

    If bShow1 And bShow2 Then

      tlpAllgemein.SetCellPosition(lblHerausgabe, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtHerausgabe, New TableLayoutPanelCellPosition(1, iRow))

      tlpAllgemein.SetCellPosition(lblVerwendung, New TableLayoutPanelCellPosition(2, iRow))
      tlpAllgemein.SetCellPosition(txtVerwendung, New TableLayoutPanelCellPosition(3, iRow))

      tlpAllgemein.SetColumnSpan(txtHerausgabe, 1)
      tlpAllgemein.SetColumnSpan(txtVerwendung, 1)
      lblVerwendung.Margin = New Padding(12, 0, 0, 0)

      iRow += 1

    ElseIf bShow1 And Not bShow2 Then

      tlpAllgemein.SetCellPosition(lblHerausgabe, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtHerausgabe, New TableLayoutPanelCellPosition(1, iRow))

      tlpAllgemein.SetColumnSpan(txtHerausgabe, 3)
      lblVerwendung.Margin = New Padding(12, 0, 0, 0)

      iRow += 1

    ElseIf bShow2 And Not bShow1 Then

      tlpAllgemein.SetCellPosition(lblVerwendung, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtVerwendung, New TableLayoutPanelCellPosition(1, iRow))

      tlpAllgemein.SetColumnSpan(txtVerwendung, 3)
      lblVerwendung.Margin = New Padding(3, 0, 0, 0)

      iRow += 1

    End If

    ' **************************************
    ' Zeile 5: Fundort
    ' **************************************

    tlpAllgemein.SetCellPosition(lblFundort, New TableLayoutPanelCellPosition(0, iRow))
    ' The place row is always shown, with the text box spanning the three data columns.
    tlpAllgemein.SetCellPosition(txtOrtsbezeichnung, New TableLayoutPanelCellPosition(1, iRow))
    tlpAllgemein.SetColumnSpan(txtOrtsbezeichnung, 3)

    iRow += 1

    ' **************************************
    ' Zeile 6: Toleranz, Koordinaten
    ' **************************************

    txtKoordinaten.Visible = Optionen.ViewControlSettingsWolf.IsKoordinaten
    lblKoordinaten.Visible = Optionen.ViewControlSettingsWolf.IsKoordinaten

    ' Tolerance is always shown; it shares the row with coordinates when they are visible and
    ' otherwise spans three columns. Either way one row is consumed.
    If Optionen.ViewControlSettingsWolf.IsKoordinaten Then

      tlpAllgemein.SetCellPosition(lblToleranz, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtToleranz, New TableLayoutPanelCellPosition(1, iRow))

      tlpAllgemein.SetCellPosition(lblKoordinaten, New TableLayoutPanelCellPosition(2, iRow))
      tlpAllgemein.SetCellPosition(txtKoordinaten, New TableLayoutPanelCellPosition(3, iRow))

      tlpAllgemein.SetColumnSpan(txtToleranz, 1)

      iRow += 1

    Else

      tlpAllgemein.SetCellPosition(lblToleranz, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtToleranz, New TableLayoutPanelCellPosition(1, iRow))
      tlpAllgemein.SetColumnSpan(txtToleranz, 3)

      iRow += 1

    End If

    ' **************************************
    ' Zeile 7/2: Territorium, Aktenzeichen
    ' **************************************

    bShow1 = Optionen.ViewControlSettingsWolf.IsTerritorium
    ' Territory and file number follow their view settings only; no required flag forces them
    ' visible.
    bShow2 = Optionen.ViewControlSettingsWolf.IsAktenzeichen

    txtTerritorium.Visible = bShow1
    lblTerritorium.Visible = bShow1
    txtAktenzeichen.Visible = bShow2
    lblAktenzeichen.Visible = bShow2


    If bShow1 And bShow2 Then

      tlpAllgemein.SetCellPosition(lblTerritorium, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtTerritorium, New TableLayoutPanelCellPosition(1, iRow))

      tlpAllgemein.SetCellPosition(lblAktenzeichen, New TableLayoutPanelCellPosition(2, iRow))
      tlpAllgemein.SetCellPosition(txtAktenzeichen, New TableLayoutPanelCellPosition(3, iRow))

      tlpAllgemein.SetColumnSpan(txtTerritorium, 1)
      tlpAllgemein.SetColumnSpan(txtAktenzeichen, 1)

      lblAktenzeichen.Margin = New Padding(12, 0, 0, 0)

      iRow += 1

    ElseIf bShow1 And Not bShow2 Then

      tlpAllgemein.SetCellPosition(lblTerritorium, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtTerritorium, New TableLayoutPanelCellPosition(1, iRow))

      tlpAllgemein.SetColumnSpan(txtTerritorium, 3)
      lblAktenzeichen.Margin = New Padding(12, 0, 0, 0)

      iRow += 1

    ElseIf bShow2 And Not bShow1 Then

      tlpAllgemein.SetCellPosition(lblAktenzeichen, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtAktenzeichen, New TableLayoutPanelCellPosition(1, iRow))

      tlpAllgemein.SetColumnSpan(txtAktenzeichen, 3)
      lblAktenzeichen.Margin = New Padding(3, 0, 0, 0)

      iRow += 1

    End If

    ' **************************************
    ' Zeile 8: Shapeinfo
    ' **************************************

    Dim bShape As Boolean = Optionen.ViewControlSettingsWolf.IsShapeInformationen

    ' Shape information needs both the view option and the application's report that shape info
    ' can be fetched.
    If bShape Then bShape = _App.ShapeInfo.CanGetShapeInfo


    txtShapeInfo.Visible = bShape
    lblShapeInfo.Visible = bShape

    If bShape Then

      tlpAllgemein.SetCellPosition(lblShapeInfo, New TableLayoutPanelCellPosition(0, iRow))
      tlpAllgemein.SetCellPosition(txtShapeInfo, New TableLayoutPanelCellPosition(1, iRow))

      iRow += 1

    End If

    ' The height is never based on fewer than 9 rows. With every optional row shown, iRow ends at
    ' 11, giving 11*24+51 = 315 pixels; with few rows it stays at 9*24+51 = 267.
    If iRow < 9 Then
      iRow = 9
    End If

    ' Height rule: 24 pixels per row up to the next free row index, plus 51 pixels.
    RaiseEvent SetSplitterDistance((iRow * 24) + 51)

    ' Layout resumes in reverse order of suspension, and the final True forces the control to
    ' relayout immediately.
    tlpAllgemein.ResumeLayout()
    Me.ResumeLayout(True)

  End Sub

  ''' <summary>
  ''' Colours the fields from the view settings. Each field with a required flag gets the
  ''' required-field colour only when marking is switched on and that flag is set, otherwise white.
  ''' Every field listed below gets the active-field colour, and the switch that turns it on follows
  ''' the marking setting for active controls.
  ''' </summary>
  Public Sub RefreshBackColors()

    Dim bMarkRequiredFields As Boolean = Optionen.ViewSettings.IsMarkRequiredControls
    Dim bMarkActiveFields As Boolean = Optionen.ViewSettings.IsMarkActiveControl

    If bMarkRequiredFields And Optionen.RequiredFields.Beobachter Then
      txtBeobachter.TextBackColor = _App.System.EingabeRequiredFieldColor
    Else
      txtBeobachter.TextBackColor = System.Drawing.Color.White
    End If

    If bMarkRequiredFields And Optionen.RequiredFields.Bestimmer Then
      txtBestimmer.TextBackColor = _App.System.EingabeRequiredFieldColor
    Else
      txtBestimmer.TextBackColor = System.Drawing.Color.White
    End If

    If bMarkRequiredFields And Optionen.RequiredFields.Herausgabe Then
      txtHerausgabe.TextBackColor = _App.System.EingabeRequiredFieldColor
    Else
      txtHerausgabe.TextBackColor = System.Drawing.Color.White
    End If

    If bMarkRequiredFields And Optionen.RequiredFields.Herkunft Then
      txtHerkunft.TextBackColor = _App.System.EingabeRequiredFieldColor
    Else
      txtHerkunft.TextBackColor = System.Drawing.Color.White
    End If

    ' The month field is marked by the required flag for the year, not by a separate month flag.
    If bMarkRequiredFields And Optionen.RequiredFields.Jahr Then
      txtMonat.TextBackColor = _App.System.EingabeRequiredFieldColor
    Else
      txtMonat.TextBackColor = System.Drawing.Color.White
    End If

    If bMarkRequiredFields And Optionen.RequiredFields.Ortsbezeichnung Then
      txtOrtsbezeichnung.TextBackColor = _App.System.EingabeRequiredFieldColor
    Else
      txtOrtsbezeichnung.TextBackColor = System.Drawing.Color.White
    End If

    If bMarkRequiredFields And Optionen.RequiredFields.Qualitaet Then
      txtQualitaet.TextBackColor = _App.System.EingabeRequiredFieldColor
    Else
      txtQualitaet.TextBackColor = System.Drawing.Color.White
    End If

    If bMarkRequiredFields And Optionen.RequiredFields.Quelle Then
      txtQuelle.TextBackColor = _App.System.EingabeRequiredFieldColor
    Else
      txtQuelle.TextBackColor = System.Drawing.Color.White
    End If

    If bMarkRequiredFields And Optionen.RequiredFields.Toleranz Then
      txtToleranz.TextBackColor = _App.System.EingabeRequiredFieldColor
    Else
      txtToleranz.TextBackColor = System.Drawing.Color.White
    End If

    If bMarkRequiredFields And Optionen.RequiredFields.Verwendung Then
      txtVerwendung.TextBackColor = _App.System.EingabeRequiredFieldColor
    Else
      txtVerwendung.TextBackColor = System.Drawing.Color.White
    End If

    If bMarkRequiredFields And Optionen.RequiredFields.Koordinaten Then
      txtKoordinaten.TextBackColor = _App.System.EingabeRequiredFieldColor
    Else
      txtKoordinaten.TextBackColor = System.Drawing.Color.White
    End If

    If bMarkRequiredFields And Optionen.RequiredFields.Datum Then
      txtDatum.TextBackColor = _App.System.EingabeRequiredFieldColor
    Else
      txtDatum.TextBackColor = System.Drawing.Color.White
    End If

    'Enable Active Backcolor
    txtDatum.IsShowActiveBackColor = bMarkActiveFields
    ' The active colour is assigned even when highlighting is off; IsShowActiveBackColor decides
    ' whether it is used.
    txtDatum.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtBeobachter.IsShowActiveBackColor = bMarkActiveFields
    txtBeobachter.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtBestimmer.IsShowActiveBackColor = bMarkActiveFields
    txtBestimmer.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtWeitereBeobachter.IsShowActiveBackColor = bMarkActiveFields
    txtWeitereBeobachter.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtAktenzeichen.IsShowActiveBackColor = bMarkActiveFields
    txtAktenzeichen.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtNachweissicherheit.IsShowActiveBackColor = bMarkActiveFields
    txtNachweissicherheit.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtNachweissicherheit_Erstbewertung.IsShowActiveBackColor = bMarkActiveFields
    txtNachweissicherheit_Erstbewertung.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtHerausgabe.IsShowActiveBackColor = bMarkActiveFields
    txtHerausgabe.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtHerkunft.IsShowActiveBackColor = bMarkActiveFields
    txtHerkunft.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtMonat.IsShowActiveBackColor = bMarkActiveFields
    txtMonat.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtOrtsbezeichnung.IsShowActiveBackColor = bMarkActiveFields
    txtOrtsbezeichnung.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtQualitaet.IsShowActiveBackColor = bMarkActiveFields
    txtQualitaet.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtQuelle.IsShowActiveBackColor = bMarkActiveFields
    txtQuelle.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtSammlung.IsShowActiveBackColor = bMarkActiveFields
    txtSammlung.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtToleranz.IsShowActiveBackColor = bMarkActiveFields
    txtToleranz.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtVerwendung.IsShowActiveBackColor = bMarkActiveFields
    txtVerwendung.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtMonat.IsShowActiveBackColor = bMarkActiveFields
    txtMonat.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtKoordinaten.IsShowActiveBackColor = bMarkActiveFields
    txtKoordinaten.TextActiveBackColor = _App.System.EingabeActiveFieldColor
    txtTerritorium.IsShowActiveBackColor = bMarkActiveFields
    txtTerritorium.TextActiveBackColor = _App.System.EingabeActiveFieldColor

  End Sub

  ''' <summary>
  ''' Opens a modal date picker near the date box, preselected with the current value only when that
  ''' value parses as a date. Screen position: the box's location, shifted right by its label width
  ''' minus 4 and down by its height plus 42. On OK both the date and the derived month are written;
  ''' the form is disposed on every path.
  ''' </summary>
  Private Sub ShowDatePicker()

    Dim frmDP As New frmDatePicker
    Dim pLoc As Point = Me.PointToScreen(txtDatum.Location)

    pLoc.Offset(txtDatum.LabelWidth - 4, txtDatum.Height + 42)

    With frmDP
      .Location = pLoc
      If IsDate(txtDatum.Value) Then .Datum = CDate(txtDatum.Value)
      If .ShowDialog(Me) = DialogResult.OK Then
        txtDatum.Value = frmDP.Datum.ToString("dd.MM.yyyy")
        txtMonat.Value = frmDP.Datum.Month & "/" & frmDP.Datum.Year
      End If
    End With

    frmDP.Dispose()

  End Sub

  ''' <summary>
  ''' Only these two inner fields forward their value changes to the host.
  ''' </summary>
  Private Sub Textbox_ValueChanged(Sender As Object) Handles _
    txtNachweissicherheit_Erstbewertung.ValueChanged,
    txtMonat.ValueChanged

    RaiseEvent ValueChanged(Sender)

  End Sub

  ''' <summary>
  ''' Key presses from the place field are passed on unchanged to the host.
  ''' </summary>
  Private Sub Textbox_ControlKeyDown(Sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles _
    txtOrtsbezeichnung.ControlKeyDown

    RaiseEvent ControlKeyDown(Sender, e)

  End Sub

  ''' <summary>
  ''' The place field's button click is left for the host to handle.
  ''' </summary>
  Private Sub Textbox_ButtonClick(Sender As Object) Handles _
    txtOrtsbezeichnung.ButtonClick

    RaiseEvent ButtonClick(Sender)

  End Sub

  ''' <summary>
  ''' An empty date passes, and so does one that is empty except for dots. Otherwise the value must
  ''' parse, its year must be 1753 or later, and it must not be after the current moment; a date
  ''' earlier today passes. Each failure shows a warning and sets e.Cancel, which keeps focus in the
  ''' field. On success the month field is derived from the date.
  ''' </summary>
  Private Sub txtDatum_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtDatum.Validating

    If txtDatum.Value.Replace(".", "").Trim = "" Then Exit Sub

    If Not IsDate(txtDatum.Value) Then
      MessageBox.Show("Bitte geben Sie ein gültiges Datum an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      e.Cancel = True
    ElseIf CDate(txtDatum.Value).Year < 1753 Then
      MessageBox.Show("Bitte geben Sie ein gültiges Datum an." & vbNewLine &
                      "Hinweis: Das Beobachtungsdatum darf nicht vor 1753 liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      e.Cancel = True
    ElseIf CDate(txtDatum.Value) > Now Then
      MessageBox.Show("Bitte geben Sie ein gültiges Datum an." & vbNewLine &
                      "Hinweis: Das Beobachtungsdatum darf nicht in der Zukunft liegen.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      e.Cancel = True
    Else
      txtMonat.Value = CDate(txtDatum.Value).Month & "/" & CDate(txtDatum.Value).Year
    End If

  End Sub

  ''' <summary>
  ''' When a date is present the month is always derived again from it, overwriting what was typed.
  ''' The date check runs with a fresh CancelEventArgs, so its result does not cancel this event.
  ''' Only with an empty date is the typed text parsed.
  ''' </summary>
  Private Sub txtMonat_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtMonat.Validating

    If txtDatum.Value.Replace(".", "").Trim <> "" Then
      txtDatum_Validating(Nothing, New System.ComponentModel.CancelEventArgs)
    Else

      Dim sMonat As String = txtMonat.Value.Trim

      If sMonat.Trim <> "" Then
        Dim iMonat, iJahr As Integer
        ' On success the text is normalised: "month/year" when a month was found, or just the year
        ' when the month comes back as 0. A parse failure shows a warning and keeps focus.
        Dim r As Boolean = NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.GetMonatJahrFromText(sMonat, iMonat, iJahr)
        If r Then
          If iMonat > 0 Then
            txtMonat.Value = iMonat & "/" & iJahr
          Else
            txtMonat.Value = CStr(iJahr)
          End If
        Else
          MessageBox.Show("Bitte geben Sie ein gültiges Jahr an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
          e.Cancel = True
        End If
      End If
    End If

  End Sub

  Private Sub txtDatum_ButtonClick(Sender As Object) Handles txtDatum.ButtonClick

    ' The button opens the same date menu at the current mouse position in screen coordinates.
    _ContextMenu_Datum.Show(MousePosition)

  End Sub

#End Region  'Methodes

End Class
