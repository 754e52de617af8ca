' Gives DevExpress dialogs a uniform look and sizing. During OnLoad it creates a context-menu
' BarManager and adjusts layout rows, group headers, bottom padding and the separator above the
' footer bar. After the base load it takes the Cancel and Accept buttons from the footer, aligns
' icon-only buttons and hooks focus forwarding for panels. The client size is recorded as the
' design size until the form is shown or a stored size is applied. OnShown and OnDpiChanged then
' derive MinimumSize, and possibly the window height, from the layout controls and the footer.
' SimpleButtonOhnePruefung is a button whose PerformClick and access key check only Enabled and
' Visible.
Imports System.Reflection
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils

Namespace DevEx
''' <summary>
'''frmBase enhält die Eigenschaften und Funktionen für alle Formulare, die einheitlich gestaltet sein sollen.
''' </summary>
<System.ComponentModel.DesignerCategory("Form")>
Public Class frmBase
  Inherits XtraForm

  ''' <summary>
  ''' Win32 RedrawWindow, called once after the form first becomes visible; OnVisibleChanged falls
  ''' back to Refresh when user32.dll or the entry point is missing.
  ''' </summary>
  Private Declare Function RedrawWindow Lib "user32.dll" (ByVal hWnd As System.IntPtr, ByVal lprcUpdate As System.IntPtr,
                                                   ByVal hrgnUpdate As System.IntPtr, ByVal iFlags As Integer) _
                                                  As Boolean

  ''' <summary>
  ''' RedrawWindow flags: invalidate the window, erase the background, include all child windows and
  ''' repaint immediately instead of waiting for the next paint message.
  ''' </summary>
  Private Const RDW_INVALIDATE As Integer = &H1
  Private Const RDW_ERASE As Integer = &H4
  Private Const RDW_ALLCHILDREN As Integer = &H80
  Private Const RDW_UPDATENOW As Integer = &H100


  Public Sub New()
    MyBase.New()
    ' Designer sizes are rescaled in proportion to the form font.
    AutoScaleMode = Windows.Forms.AutoScaleMode.Font
  End Sub

  ''' <summary>
  ''' When False, ApplyLayoutMetrics returns at once and leaves MinimumSize and the window size
  ''' untouched.
  ''' </summary>
  Private _AutoMinimumSize As Boolean = True
  <System.ComponentModel.DefaultValue(True)>
  <System.ComponentModel.Category("Layout")>
  <System.ComponentModel.Description("Ermittelt die Mindestgröße automatisch aus dem LayoutControl.")>
  Public Property AutoMinimumSize As Boolean
    Get
      Return _AutoMinimumSize
    End Get
    Set
      _AutoMinimumSize = Value
    End Set
  End Property

  ''' <summary>
  ''' Derived forms return False to stop ApplyLayoutMetrics from setting the window height exactly
  ''' to the computed layout height; growing to the minimum still happens.
  ''' </summary>
  Protected Overridable ReadOnly Property HoeheFolgtLayout As Boolean
    Get
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Read by ApplyAcceptButton; when False, the footer's OK button is not made the AcceptButton.
  ''' </summary>
  Private _AutoAcceptButton As Boolean = True
  <System.ComponentModel.DefaultValue(True)>
  <System.ComponentModel.Category("Verhalten")>
  <System.ComponentModel.Description("Die Eingabetaste bestätigt den Dialog über die OK-Schaltfläche der Fußleiste.")>
  Public Property AutoAcceptButton As Boolean
    Get
      Return _AutoAcceptButton
    End Get
    Set
      _AutoAcceptButton = Value
    End Set
  End Property

  ''' <summary>
  ''' Read only by ApplyLayoutZeilen during OnLoad, so changing it after load has no effect on the
  ''' rows.
  ''' </summary>
  Private _AutoLayoutZeilen As Boolean = True
  <System.ComponentModel.DefaultValue(True)>
  <System.ComponentModel.Category("Layout")>
  <System.ComponentModel.Description("Setzt Zeilenhöhe und Beschriftungsausrichtung im LayoutControl automatisch.")>
  Public Property AutoLayoutZeilen As Boolean
    Get
      Return _AutoLayoutZeilen
    End Get
    Set
      _AutoLayoutZeilen = Value
    End Set
  End Property

  ''' <summary>
  ''' Stays Size.Empty until the first client size change; OnClientSizeChanged fills it and
  ''' OnDpiChanged rescales it. Its width is the default minimum client width.
  ''' </summary>
  Private _Entwurfsgroesse As Size = Size.Empty
  ''' <summary>
  '''Die Formulargröße, für die das Layout entworfen wurde.
  ''' </summary>
  ''' <remarks>
  '''Wird bis zum ersten Anzeigen festgehalten und bei einer DPI-Änderung umgerechnet.
  ''' </remarks>
  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public ReadOnly Property Entwurfsgroesse As Size
    Get
      Return _Entwurfsgroesse
    End Get
  End Property

  ''' <summary>
  ''' The setter turns negative values into 0, and 0 means the design width is used instead.
  ''' </summary>
  Private _Mindestbreite As Integer = 0
  ''' <summary>
  '''Breite, die das Formular als Mindestbreite einhält.
  ''' </summary>
  ''' <remarks>
  '''Ein Wert größer 0 ersetzt die Breite der Entwurfsgröße bei der Ermittlung der Mindestgröße.
  ''' </remarks>
  <System.ComponentModel.Browsable(False)>
  <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
  Protected Property Mindestbreite As Integer
    Get
      Return _Mindestbreite
    End Get
    Set
      _Mindestbreite = Math.Max(0, Value)
    End Set
  End Property

  ''' <summary>
  ''' OnShown sets _Angezeigt and GespeicherteGroesseAnwenden sets _EntwurfsgroesseFest; either one
  ''' stops OnClientSizeChanged from changing the design size. _MenueManager is created at most once
  ''' per form.
  ''' </summary>
  Private _Angezeigt As Boolean = False
  Private _EntwurfsgroesseFest As Boolean = False
  Private _MenueManager As BarManager = Nothing
  ''' <summary>
  ''' Order matters. Layout rows, group headers and padding are set before the base OnLoad raises
  ''' Load. ApplyTrennlinie runs after ApplyFussleistenAbstand, so for title-style headers it can
  ''' overwrite the bottom padding. Buttons and focus handlers are wired after Load, so a Load
  ''' handler can set CancelButton or AcceptButton itself, and the Apply methods then leave them
  ''' alone.
  ''' </summary>
  Protected Overrides Sub OnLoad(e As EventArgs)
    MenueManagerAnlegen()
    ApplyLayoutZeilen()
    ApplyGruppenkopf()
    ApplyFussleistenAbstand()
    ApplyTrennlinie()
    MyBase.OnLoad(e)
    ApplyCancelButton()
    ApplyAcceptButton()
    ApplySymbolschaltflaechen(Me)
    clsDatumsfeld.AlleEinrichten(Me)
    clsSchreibschutz.AlleEinrichten(Me)
    ApplyZugriffstasten()
  End Sub

  ''' <summary>
  ''' The lock icon is loaded the first time it is needed and is then shared by all instances.
  ''' </summary>
  Private Shared _Schloss As Image = Nothing
  ''' <summary>
  '''Titel für Bearbeitungsfenster setzen.
  ''' </summary>
  ''' <param name="Kopf">
  '''Gruppenkopf
  ''' </param>
  ''' <param name="Objekt">
  '''Die Bezeichnung des zu bearbeitenden Objektes
  ''' </param>
  ''' <param name="NeuKopf">
  '''Die Bezeichung des neu anzulegenden Objektes
  ''' </param>
  ''' <param name="Neu">
  '''Gibt an, ob es sich um ein neu anzulegendes Objekt handelt
  ''' </param>
  ''' <param name="Name">
  '''Der Name des Datensatzes oder sonstige Angaben, die den Datensatz eindeutig benennen.
  ''' </param>
  Protected Sub BearbeitungTitelSetzen(Kopf As LayoutControlGroup, Objekt As String, NeuKopf As String, Neu As Boolean, Optional ByVal Name As String = "")
    ' Example: Objekt "Artikel", Neu False and Name "  A-100 " give the title "Artikel bearbeiten"
    ' and the header "Artikel: " followed by the Wortgetreu form of "A-100". With Neu True the
    ' header is NeuKopf. Title and accessible name are set even when Kopf is Nothing.
    Text = Objekt + If(Neu, " neu anlegen", " bearbeiten")
    AccessibleName = Text
    If (Kopf Is Nothing) Then Return
    If (Neu) Then
      Kopf.Text = NeuKopf
    Else
      If String.IsNullOrWhiteSpace(Name) Then
        Kopf.Text = Objekt
      Else
        Kopf.Text = Objekt & ": " & Beschriftung.Wortgetreu(Name.Trim)
      End If
    End If
  End Sub

  ''' <summary>
  ''' Without a footer nothing happens. DarfAendern True clears the text, tooltip and image and
  ''' hides the label. Otherwise the trimmed Grund, or Vorgabe when Grund is blank, becomes the
  ''' tooltip, and Teilweise chooses the wording. If Grund is blank and Vorgabe is empty, the label
  ''' stays hidden.
  ''' </summary>
  Protected Sub KeinRechtAnzeigen(DarfAendern As Boolean, Grund As String, Vorgabe As String, Optional Teilweise As Boolean = False)
    Dim Fussleiste As FormFooter = FindFormFooter(Me)
    If (Fussleiste Is Nothing) Then Return
    Dim Baustein As String = ""
    If (DarfAendern = False) Then Baustein = If(String.IsNullOrWhiteSpace(Grund), Vorgabe, Grund.Trim)
    Fussleiste.LabelText = If(Baustein = "", "", If(Teilweise, "Eingeschränkte Bearbeitungsrechte", "Keine Bearbeitungsrechte"))
    Fussleiste.LabelToolTip = Baustein
    If (Baustein <> "") Then
      If (_Schloss Is Nothing) Then _Schloss = New NORNERIO.Standard.RessourcenFiles.clsRessourcen().GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Lock)
      Fussleiste.LabelImage = _Schloss
    Else
      Fussleiste.LabelImage = Nothing
    End If
    Fussleiste.LabelVisible = (Baustein <> "")
  End Sub

  Private Sub MenueManagerAnlegen()
    ' Skipped in the designer and on repeated calls. A BarManager is created only when the
    ' look-and-feel yields the standard context menu manager; it is bound to this form and shows
    ' screen tips in menus.
    If DesignMode() OrElse _MenueManager IsNot Nothing Then Return
    Dim ContextMenuManager As IDXMenuManager = MenuManagerHelper.GetMenuManager(LookAndFeel, Me)
    If Not MenuManagerHelper.IsStandardContextMenuManager(ContextMenuManager) Then Return
    _MenueManager = New BarManager()
    _MenueManager.Form = Me
    _MenueManager.ShowScreenTipsInMenus = True
  End Sub

  Private Sub ApplyFussleistenAbstand()
    Dim Fussleiste As FormFooter = Nothing
    Dim Layout As LayoutControl = Nothing
    ' Applies only when a bottom-docked footer and a fill-docked LayoutControl are both direct
    ' children; the first of each type in Controls is used.
    For Each oControl As Control In Controls
      If Fussleiste Is Nothing Then Fussleiste = TryCast(oControl, FormFooter)
      If Layout Is Nothing Then Layout = TryCast(oControl, LayoutControl)
    Next
    If (Fussleiste Is Nothing) OrElse (Layout Is Nothing) Then Return
    If Fussleiste.Dock <> DockStyle.Bottom OrElse Layout.Dock <> DockStyle.Fill Then Return
    If Layout.Root Is Nothing Then Return
    Dim Abstand As Padding = Layout.Root.Padding
    ' For a bordered card-style root, the bottom gap takes the old top value. Otherwise any bottom
    ' gap is removed, so the footer follows the layout directly.
    If Layout.Root.GroupBordersVisible AndAlso
      clsLayoutZeilen.WirksamerStil(Layout, Layout.Root) = DevExpress.Utils.GroupStyle.Card Then
      Layout.Root.Padding = New Padding(Abstand.Left, Abstand.Right, Abstand.Top, Abstand.Top)
    Else
      If Abstand.Bottom = 0 Then Return
      Layout.Root.Padding = New Padding(Abstand.Left, Abstand.Right, Abstand.Top, 0)
    End If
  End Sub

  Private Sub ApplyTrennlinie()
    Dim Fussleiste As FormFooter = Nothing
    Dim Layout As LayoutControl = Nothing
    For Each oControl As Control In Controls
      If Fussleiste Is Nothing Then Fussleiste = TryCast(oControl, FormFooter)
      If Layout Is Nothing Then Layout = TryCast(oControl, LayoutControl)
    Next
    If (Fussleiste Is Nothing) OrElse (Layout Is Nothing) Then Return
    If Fussleiste.Dock <> DockStyle.Bottom OrElse Layout.Dock <> DockStyle.Fill Then Return
    ' Removing the handler first keeps a repeated call from subscribing twice. The handler
    ' re-evaluates the separator on every layout update, because items shown or hidden later can
    ' add or remove cards.
    RemoveHandler Layout.LayoutUpdate, AddressOf Inhalt_LayoutUpdate
    AddHandler Layout.LayoutUpdate, AddressOf Inhalt_LayoutUpdate
    TrennlinieSetzen(Layout, Fussleiste)
  End Sub

  Private Sub Inhalt_LayoutUpdate(sender As Object, e As EventArgs)
    ' The footer is looked up again, because only the layout arrives as sender.
    Dim Fussleiste As FormFooter = FindFormFooter(Me)
    If Fussleiste Is Nothing Then Return
    TrennlinieSetzen(DirectCast(sender, LayoutControl), Fussleiste)
  End Sub

  Private Shared Sub TrennlinieSetzen(oLayout As LayoutControl, oFooter As FormFooter)
    ' The separator shows only under a title-style header when no framed element is visible.
    ' Example: root padding with top 8 and bottom 0 gets bottom 8 when the separator shows; with a
    ' visible card the bottom goes back to 0. Padding is written only when the bottom value
    ' differs.
    If Not KopfImTitelstil(oLayout) Then
      oFooter.TrennlinieVisible = False
      Return
    End If
    Dim Sichtbar As Boolean = Not HatUmrahmteGruppe(oLayout)
    oFooter.TrennlinieVisible = Sichtbar
    Dim Abstand As Padding = oLayout.Root.Padding
    Dim Unten As Integer = If(Sichtbar, Abstand.Top, 0)
    If Abstand.Bottom <> Unten Then _
      oLayout.Root.Padding = New Padding(Abstand.Left, Abstand.Right, Abstand.Top, Unten)
  End Sub

  'Fensterkopf ist eine Gruppe im Titelstil
  Private Shared Function KopfImTitelstil(oLayout As LayoutControl) As Boolean
    Dim Gruppe As LayoutControlGroup = oLayout.Root
    ' A hidden caption or hidden borders mean no title header, whatever the style.
    If Gruppe Is Nothing OrElse
      Not Gruppe.TextVisible OrElse Not Gruppe.GroupBordersVisible Then Return False
    Return clsLayoutZeilen.WirksamerStil(oLayout, Gruppe) = DevExpress.Utils.GroupStyle.Title
  End Function

  'Eine sichtbare Karte (sichtbare Rahmengruppe oder eine Steuerung mit einer Rahmengruppe)
  Private Shared Function HatUmrahmteGruppe(oLayout As LayoutControl) As Boolean
    Dim Fensterkopf As LayoutControlGroup = oLayout.Root
    ' Skips the root and any item not visibly attached under it. Tabbed groups always count.
    ' Hosted controls are searched for embedded cards, and other groups count only when bordered
    ' and in card style.
    For Each oItem As BaseLayoutItem In oLayout.Items
      If oItem Is Fensterkopf OrElse Not ImLayoutSichtbar(oItem, Fensterkopf) Then Continue For
      If TypeOf oItem Is TabbedControlGroup Then Return True
      Dim oSteuerung As LayoutControlItem = TryCast(oItem, LayoutControlItem)
      If oSteuerung IsNot Nothing AndAlso oSteuerung.Control IsNot Nothing Then
        If ZeigtKarte(oSteuerung.Control) Then Return True
      Else
        Dim oGruppe As LayoutControlGroup = TryCast(oItem, LayoutControlGroup)
        If oGruppe Is Nothing OrElse Not oGruppe.GroupBordersVisible Then Continue For
        If clsLayoutZeilen.WirksamerStil(oLayout, oGruppe) = DevExpress.Utils.GroupStyle.Card Then Return True
      End If
    Next
    Return False
  End Function

  'Eine sichtbare Karte: LayoutControl mit umrahmtem Fensterkopf oder Steuerung mit
  'eingebettetem LayoutControl
  Private Shared Function ZeigtKarte(oControl As Control) As Boolean
    ' A nested LayoutControl counts when its own root is a bordered card or when it contains a
    ' framed group. Any other control is searched through its children depth-first. This recurses
    ' together with HatUmrahmteGruppe.
    Dim oLayout As LayoutControl = TryCast(oControl, LayoutControl)
    If oLayout IsNot Nothing Then
      If oLayout.Root IsNot Nothing AndAlso oLayout.Root.GroupBordersVisible AndAlso
        clsLayoutZeilen.WirksamerStil(oLayout, oLayout.Root) = DevExpress.Utils.GroupStyle.Card Then Return True
      Return HatUmrahmteGruppe(oLayout)
    End If
    For Each oKind As Control In oControl.Controls
      If ZeigtKarte(oKind) Then Return True
    Next
    Return False
  End Function

  'Element liegt sichtbar im Layout, reicht bis zum angegebenen Fensterkopf und ist selbst nicht ausgeblendet.
  Private Shared Function ImLayoutSichtbar(oElement As BaseLayoutItem, oRoot As LayoutControlGroup) As Boolean
    ' Walks the parent chain starting at the element itself; a Never or OnlyInCustomization link
    ' anywhere makes the result False. Reaching Nothing before oRoot means the element is not
    ' under this root, which also gives False.
    Dim oBasis As BaseLayoutItem = oElement
    Do Until oBasis Is Nothing OrElse oBasis Is oRoot
      If oBasis.Visibility = LayoutVisibility.Never OrElse
        oBasis.Visibility = LayoutVisibility.OnlyInCustomization Then Return False
      oBasis = oBasis.Parent
    Loop
    Return oBasis Is oRoot
  End Function

  ''' <summary>
  ''' Recurses through the whole control tree. A button whose text is Nothing, empty or blank and
  ''' that has an image gets the image placed middle-left; buttons with text keep their image
  ''' location.
  ''' </summary>
  Private Sub ApplySymbolschaltflaechen(Bereich As Control)
    If Bereich Is Nothing Then Return
    For Each oControl As Control In Bereich.Controls
      Dim oSchaltflaeche As SimpleButton = TryCast(oControl, SimpleButton)
      If oSchaltflaeche IsNot Nothing Then
        If (If(oSchaltflaeche.Text, "").Trim = "" AndAlso
          oSchaltflaeche.ImageOptions.Image IsNot Nothing) _
        Then oSchaltflaeche.ImageOptions.Location = ImageLocation.MiddleLeft
      End If
      ApplySymbolschaltflaechen(oControl)
    Next
  End Sub

  Protected Overrides Sub OnShown(e As EventArgs)
    ' The flag is set before the base raises Shown, so size changes in Shown handlers no longer
    ' alter the design size. The metrics are computed after those handlers have run.
    _Angezeigt = True
    MyBase.OnShown(e)
    ApplyLayoutMetrics()
  End Sub

  Private _ErstmalsGezeichnet As Boolean = False
  ''' <summary>
  '''Das Fenster einmal vollständig neu zeichnen.
  ''' </summary>
  Protected Overrides Sub OnVisibleChanged(e As EventArgs)
    MyBase.OnVisibleChanged(e)
    ' Runs once, at the first visible state that has a window handle; later visibility changes do
    ' nothing.
    If _ErstmalsGezeichnet OrElse Not Visible OrElse Not IsHandleCreated Then Return
    _ErstmalsGezeichnet = True
    Try
    RedrawWindow(Handle,
               IntPtr.Zero,
               IntPtr.Zero,
               RDW_INVALIDATE Or RDW_ERASE Or RDW_ALLCHILDREN Or RDW_UPDATENOW)
    Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
      ' ohne user32 (Mono): neu zeichnen über WinForms
      Refresh()
    End Try
  End Sub

  Protected Overrides Sub OnClientSizeChanged(e As EventArgs)
    MyBase.OnClientSizeChanged(e)
    ' Only the normal window state (value 0) is recorded, so maximized or minimized sizes never
    ' become the design size.
    If _Angezeigt OrElse _EntwurfsgroesseFest Then Return
    If CInt(WindowState) <> 0 Then Return
    _Entwurfsgroesse = ClientSize
  End Sub

  ''' <summary>
  '''Wendet eine gespeicherte Formulargröße an; die Entwurfsgröße wird danach nicht mehr festgehalten.
  ''' </summary>
  ''' <param name="Groesse">
  '''Die gespeicherte Größe (Fensterdimensionen)
  ''' </param>
  Public Sub GespeicherteGroesseAnwenden(Groesse As Size)
    ' The flag is set before Size, so the ClientSizeChanged caused by this assignment cannot
    ' overwrite the design size. Groesse is the outer window size, not the client size.
    _EntwurfsgroesseFest = True
    Size = Groesse
  End Sub

  Protected Overrides Sub OnDpiChanged(e As DpiChangedEventArgs)
    MyBase.OnDpiChanged(e)
    ' Scales the design size by the DPI ratio; 400x300 going from 96 to 144 DPI becomes 600x450.
    ' The old DPI must be positive to divide by it. MinimumSize is cleared so the old minimum
    ' cannot block the new values, then headers and metrics are applied again.
    If Not _Entwurfsgroesse.IsEmpty AndAlso e.DeviceDpiOld > 0 Then _
      _Entwurfsgroesse = New Size(CInt(_Entwurfsgroesse.Width * e.DeviceDpiNew / e.DeviceDpiOld),
                                  CInt(_Entwurfsgroesse.Height * e.DeviceDpiNew / e.DeviceDpiOld))
    MinimumSize = Size.Empty
    ApplyGruppenkopf()
    ApplyLayoutMetrics()
  End Sub

  Protected Overridable Sub ApplyCancelButton()
    ' A CancelButton that is already set is kept; the footer's cancel button is used only when it
    ' is visible.
    If (CancelButton IsNot Nothing) Then Return
    Dim Fussleiste As FormFooter = FindFormFooter(Me)
    If (Fussleiste Is Nothing) Then Return
    If Fussleiste.CancelButtonVisible = False Then Return
    Me.CancelButton = Fussleiste.CancelButton
  End Sub

  Protected Overridable Sub ApplyAcceptButton()
    ' Works like ApplyCancelButton, but AutoAcceptButton can also switch it off, and it needs the
    ' footer's OK button to be visible.
    If _AutoAcceptButton = False Then Return
    If (AcceptButton IsNot Nothing) Then Return
    Dim Fussleiste As FormFooter = FindFormFooter(Me)
    If (Fussleiste Is Nothing) Then Return
    If Fussleiste.OKButtonVisible = False Then Return
    Me.AcceptButton = Fussleiste.AcceptButton
  End Sub

  Protected Overridable Sub ApplyZugriffstasten()
    ' Only panels that have child controls and sit directly in a LayoutControl item are hooked;
    ' remove-then-add prevents a second subscription.
    For Each oLayout As LayoutControl In FindLayoutControls(Me)
      For Each oItem As BaseLayoutItem In oLayout.Items
        Dim oSteuerung As LayoutControlItem = TryCast(oItem, LayoutControlItem)
        If oSteuerung Is Nothing Then Continue For
        Dim oTitelbild As PanelControl = TryCast(oSteuerung.Control, PanelControl)
        If oTitelbild IsNot Nothing AndAlso oTitelbild.HasChildren Then
          RemoveHandler oTitelbild.GotFocus, AddressOf FeldPanel_GotFocus
          AddHandler oTitelbild.GotFocus, AddressOf FeldPanel_GotFocus
        End If
      Next
    Next
  End Sub

  Private Sub FeldPanel_GotFocus(sender As Object, e As EventArgs)
    Dim Panel As Control = sender
    ' BeginInvoke defers the forwarding until the current focus change is complete. The queued
    ' code checks again that the panel still exists and still has focus. If the panel's type has a
    ' public parameterless FocusEditor method, it is invoked through reflection; otherwise the
    ' first child control in tab order gets focus, without wrapping. If the form is gone or the
    ' panel belongs to another form, the handler unsubscribes itself.
    If Not IsDisposed AndAlso IsHandleCreated AndAlso Panel.FindForm Is Me Then
      BeginInvoke(Sub()
                    If Panel.IsDisposed OrElse Not Panel.Focused Then Return
                    Dim FocusEditor As MethodInfo = Panel.GetType.GetMethod("FocusEditor", Type.EmptyTypes)
                    If FocusEditor IsNot Nothing Then
                      FocusEditor.Invoke(Panel, Nothing)
                    Else
                      Panel.SelectNextControl(Nothing, True, False, True, False)
                    End If
                  End Sub)
    Else
      RemoveHandler Panel.GotFocus, AddressOf FeldPanel_GotFocus
    End If
  End Sub

  ''' <summary>
  '''Die Fußleiste des Formulars suchen.
  ''' </summary>
  Protected Shared Function FindFormFooter(ByVal Parent As Control) As FormFooter
    ' A direct child footer is preferred; below that level the search goes depth-first in control
    ' order, not level by level. Returns Nothing for a Nothing parent or when no footer exists.
    If (Parent Is Nothing) Then Return Nothing
    For Each oControl As Control In Parent.Controls
      Dim Fussleiste As FormFooter = TryCast(oControl, FormFooter)
      If Fussleiste IsNot Nothing Then Return Fussleiste
    Next

    For Each oControl As Control In Parent.Controls
      Dim Fussleiste As FormFooter = FindFormFooter(oControl)
      If Fussleiste IsNot Nothing Then Return Fussleiste
    Next
    Return Nothing
  End Function

  Protected Overridable Sub ApplyLayoutZeilen()
    If _AutoLayoutZeilen = False Then Return
    clsLayoutZeilen.ApplyZeilenmasseAlle(Me, Font)
  End Sub

  Private Sub ApplyGruppenkopf()
    ' Unlike the rows, group headers cannot be switched off, and OnDpiChanged applies them again.
    clsLayoutZeilen.ApplyGruppenkopfAlle(Me, Font)
  End Sub

  ''' <summary>
  '''Setzt die Größe des Formulars auf die Mindestbreite und die für das Layout polsterfreie Mindesthöhe.
  ''' </summary>
  Protected Overridable Sub ApplyLayoutMetrics()
    If _AutoMinimumSize = False Then Return
    Dim Fussleiste As FormFooter = FindFormFooter(Me)
    Dim Layouts As List(Of LayoutControl) = FindLayoutControls(Me)
    ' Layouts inside the footer are dropped, since Contains also matches nested controls. If no
    ' layout remains, nothing changes.
    If (Fussleiste IsNot Nothing) Then Layouts.RemoveAll(Function(oLayout As LayoutControl) Fussleiste.Contains(oLayout))
    If (Layouts.Count = 0) Then Return
    ' The width starts from the design client width or, when set, Mindestbreite. Two heights are
    ' built. The OhnePolster height comes from the first usable layout only and becomes
    ' MinimumSize. The PolsterFest height is the largest over all layouts, and the window is
    ' fitted to it.
    Dim Mindestgroesse As New Size(_Entwurfsgroesse.Width, 0)
    If (_Mindestbreite > 0) Then Mindestgroesse.Width = _Mindestbreite
    Dim MindestgroesseClientOhnePolster As Size = Mindestgroesse
    Dim MindestgroesseClientPolsterFest As Size = Mindestgroesse
    Dim PoslterfreieHoehe As Integer = 0
    '- Die polsterfreie Gesamthöhe = Inhaltshöhe des größten Layouts
    For Each oLayout As LayoutControl In Layouts
      PoslterfreieHoehe = Math.Max(PoslterfreieHoehe, oLayout.Height)
    Next
    If PoslterfreieHoehe <= 0 Then Return
    '- Platzhalter verkleinern, wenn im einzigen Layout nichts wachsen kann
    If Layouts.Count = 1 AndAlso Not InhaltKannWachsen(Layouts(0)) Then PlatzhalterVerkleinern(Layouts(0))
    ' Polsterhoehe is the client height not used by the tallest layout, such as the footer.
    ' Example: a client height of 500 and a tallest layout of 440 give 60; a root MinSize height
    ' of 300 then gives a minimum client height of 360.
    Dim Polsterhoehe As Integer = ClientSize.Height - PoslterfreieHoehe
    Dim PaddingUnten As Boolean = True
    Dim Klammern As Boolean = True
    For Each oLayout As LayoutControl In Layouts
      If (oLayout.Height <= 0) OrElse (oLayout.Root Is Nothing) Then Continue For
      ' Klammern stays True only when the window height may be fitted exactly. A root without a
      ' height limit (MaxSize 0) clears it when there are several layouts or the single layout has
      ' an item that can grow.
      If oLayout.Root.MaxSize.Height <= 0 AndAlso (Layouts.Count > 1 OrElse InhaltKannWachsen(oLayout)) Then Klammern = False
      Dim LayoutMindesthoehe As Integer = oLayout.Root.MinSize.Height + Polsterhoehe
      ' A root MinSize height of 0 or less adds nothing, so that layout is skipped.
      If LayoutMindesthoehe <= Polsterhoehe Then Continue For
      If PaddingUnten Then
        MindestgroesseClientOhnePolster.Height = Math.Max(MindestgroesseClientOhnePolster.Height, LayoutMindesthoehe)
        PaddingUnten = False
      End If
      MindestgroesseClientPolsterFest.Height = Math.Max(MindestgroesseClientPolsterFest.Height, LayoutMindesthoehe)
    Next
    '- Mindestbreite der Fußleiste einhalten, auch wenn das Layout breitentechnisch kleiner bleibt
    If (Fussleiste IsNot Nothing) Then
      MindestgroesseClientOhnePolster.Width = Math.Max(MindestgroesseClientOhnePolster.Width, Fussleiste.MinimumSize.Width)
      MindestgroesseClientPolsterFest.Width = Math.Max(MindestgroesseClientPolsterFest.Width, Fussleiste.MinimumSize.Width)
    End If
    ' Without a usable width and height, MinimumSize is left as it is.
    If MindestgroesseClientOhnePolster.Width <= 0 OrElse MindestgroesseClientOhnePolster.Height <= 0 Then Return
    ' Client sizes are converted to window sizes, including borders and caption, and then capped
    ' to the screen's working area.
    MinimumSize = AufBildschirmBegrenzen(SizeFromClientSize(MindestgroesseClientOhnePolster))
    Dim MindestgroesseUninflationiert As Size = AufBildschirmBegrenzen(SizeFromClientSize(MindestgroesseClientPolsterFest))
    Dim FesterRahmen As Boolean = FormBorderStyle <> FormBorderStyle.Sizable AndAlso
                                   FormBorderStyle <> FormBorderStyle.SizableToolWindow
    ' Exact fitting can shrink as well as grow the window. It applies to fixed borders or a single
    ' layout, when Klammern holds and HoeheFolgtLayout allows it. Otherwise the window only grows
    ' to the minimum, and the width is never reduced.
    Dim Einzelfenster As Boolean = Layouts.Count = 1
    '- Bei starrer Elementhöhe Fenster stattdessen am Inhalt ausrichten.
    If (FesterRahmen OrElse Einzelfenster) AndAlso Klammern AndAlso
       HoeheFolgtLayout AndAlso Height <> MindestgroesseUninflationiert.Height Then
      '- Fenster auf die uninflationierte Mindesthöhe anpassen (zusätzliche Inhalthöhe entfernen)
      Size = New Size(Math.Max(Width, MindestgroesseUninflationiert.Width), MindestgroesseUninflationiert.Height)
    ElseIf Width < MindestgroesseUninflationiert.Width OrElse Height < MindestgroesseUninflationiert.Height Then
      '- Fenster mindestens auf die uninflationierte Mindestgröße vergrößern
      Size = New Size(Math.Max(Width, MindestgroesseUninflationiert.Width),
                      Math.Max(Height, MindestgroesseUninflationiert.Height))
    End If
  End Sub

  Private Shared Function InhaltKannWachsen(oLayout As LayoutControl) As Boolean
    ' Returns True as soon as a visible, parented item with a hosted control has no height limit
    ' (MaxSize height 0); placeholders and items without a control are ignored.
    For Each oItem As BaseLayoutItem In oLayout.Items
      Dim oElement As LayoutControlItem = TryCast(oItem, LayoutControlItem)
      If oElement Is Nothing OrElse TypeOf oElement Is EmptySpaceItem OrElse oElement.Control Is Nothing _
        OrElse oElement.Parent Is Nothing OrElse Not oElement.Visible Then Continue For
      If oElement.MaxSize.Height <= 0 Then Return True
    Next
    Return False
  End Function

  Private Shared Sub PlatzhalterVerkleinern(oLayout As LayoutControl)
    ' Only items of exactly type EmptySpaceItem that have no height limit and a minimum height
    ' above 1 are changed. Their minimum height drops to 1, so they no longer hold the layout
    ' taller than the controls need. Finally ends the update even if an item throws.
    oLayout.BeginUpdate()
    Try
      For Each oItem As BaseLayoutItem In oLayout.Items
        If oItem.GetType IsNot GetType(EmptySpaceItem) Then Continue For
        Dim oPlatzhalter As EmptySpaceItem = CType(oItem, EmptySpaceItem)
        If oPlatzhalter.MaxSize.Height > 0 OrElse oPlatzhalter.MinSize.Height <= 1 Then Continue For
        oPlatzhalter.SizeConstraintsType = SizeConstraintsType.Custom
        oPlatzhalter.MinSize = New Size(oPlatzhalter.MinSize.Width, 1)
        oPlatzhalter.MaxSize = New Size(0, 0)
      Next
    Finally
      oLayout.EndUpdate()
    End Try
  End Sub

  Protected Function AufBildschirmBegrenzen(Wunsch As Size) As Size
    ' Returns the wish unchanged when no screen or an empty working area is found. Example: a wish
    ' of 1400x1000 on a 1280x1000 working area gives 1280x1000.
    Dim Screen As Screen = Screen.FromControl(Me)
    If (Screen Is Nothing) Then Return Wunsch
    Dim Arbeitsfeld As Size = Screen.WorkingArea.Size
    If Arbeitsfeld.Width < 1 OrElse Arbeitsfeld.Height < 1 Then Return Wunsch
    Return New Size(Math.Min(Wunsch.Width, Arbeitsfeld.Width), Math.Min(Wunsch.Height, Arbeitsfeld.Height))
  End Function

  Protected Shared Function FindLayoutControls(ByVal Parent As Control) As List(Of LayoutControl)
    ' Collects layouts depth-first in control order, but does not search inside a found
    ' LayoutControl, so layouts nested in another layout are not listed.
    Dim Ergebnis As New List(Of LayoutControl)
    If (Parent Is Nothing) Then Return Ergebnis

    For Each oControl As Control In Parent.Controls
      Dim oLayout As LayoutControl = TryCast(oControl, LayoutControl)
      If oLayout IsNot Nothing Then
        Ergebnis.Add(oLayout)
      Else
        Ergebnis.AddRange(FindLayoutControls(oControl))
      End If
    Next
    Return Ergebnis
  End Function

  ''' <summary>
  '''Das erste LayoutControl im Container suchen.
  ''' </summary>
  ''' <remarks>
  '''Zuerst werden die direkten Kinder geprüft, danach rekursiv deren Kinder.
  ''' </remarks>
  ''' <param name="Parent">Übergeordneter Container</param>
  ''' <returns>Das gefundene LayoutControl</returns>
  Protected Overloads Shared Function FindLayoutControl(ByVal Parent As Control) As LayoutControl
    If (Parent Is Nothing) Then Return Nothing
    For Each oControl As Control In Parent.Controls
      Dim Layout As LayoutControl = TryCast(oControl, LayoutControl)
      If Layout IsNot Nothing Then Return Layout
    Next

    For Each oControl As Control In Parent.Controls
      Dim Layout As LayoutControl = FindLayoutControl(oControl)
      If Layout IsNot Nothing Then Return Layout
    Next
    Return Nothing
  End Function

End Class

''' <summary>
'''Schaltfläche, die PerformClick und die Zugriffstaste ohne weitere Prüfung auslöst,
'''solange sie aktiviert und sichtbar ist.
''' </summary>
Friend Class SimpleButtonOhnePruefung
  Inherits SimpleButton
  Implements IButtonControl

#Region "IButtonControl"
  ''' <summary>
  ''' Re-implementing IButtonControl makes form calls through the interface, such as PerformClick on
  ''' AcceptButton or CancelButton, reach Ausloesen. DialogResult and NotifyDefault pass straight
  ''' through to SimpleButton.
  ''' </summary>
  Private Property IButtonControl_DialogResult As DialogResult Implements IButtonControl.DialogResult
    Get
      Return MyBase.DialogResult
    End Get
    Set(ByVal Value As DialogResult)
      MyBase.DialogResult = Value
    End Set
  End Property

  Private Sub IButtonControl_NotifyDefault(ByVal Value As Boolean) Implements IButtonControl.NotifyDefault
    MyBase.NotifyDefault(Value)
  End Sub

  Private Sub IButtonControl_PerformClick() Implements IButtonControl.PerformClick
    Ausloesen()
  End Sub

  '- Zugriffstaste
  Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean
    ' IsMnemonic checks whether charCode is the letter marked with & in Text; returning True tells
    ' WinForms the key has been handled.
    If IsMnemonic(charCode, Text) Then
      Ausloesen()
      Return True
    End If
    Return False
  End Function

  Private Sub Ausloesen()
    ' A disabled or hidden button ignores both the access key and PerformClick; otherwise OnClick
    ' raises Click directly.
    If (Enabled = False OrElse Visible = False) Then Return
    OnClick(EventArgs.Empty)
  End Sub
#End Region

End Class
End Namespace
