Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

Namespace DevEx
  ''' <summary>
  ''' Basis fuer alle Steuerelemente.
  '''
  ''' Hinzugefuegt:
  ''' <list type="bullet">
  '''   <item>Merkmal, dass die Mindestgroesse automatisch aus dessen LayoutControl
  '''       gelesen wird</item>
  '''   <item>Automatische Anpassung der Layout-Zeilen von accessoraufnehmenden
  '''       LayoutControls</item>
  '''   <item>Setzen des SolidFillStyles auf das Standard fuer Gruppenkopfzeilen in
  '''       Layout-Control mit Gruppen</item>
  '''   <item>Hoehe des Inhalts bei Steuerelemente im LayoutControl eines Accessors an
  '''       dieses melden, siehe <see cref="AutoInhaltshoehe"/></item>
  ''' </list>
  ''' </summary>
  Public Class ctlBase
    Inherits XtraUserControl
    Implements DevExpress.Utils.Controls.IXtraResizableControl

    Public Sub New()
      ' Inherit makes this control use the scaling of its parent container instead of scaling on
      ' its own, so nested screens are not scaled twice.
      MyBase.AutoScaleMode = Windows.Forms.AutoScaleMode.Inherit
    End Sub

    ''' <summary>
    ''' Merkmal, dass die Mindestgroesse automatisch aus dessen LayoutControl gelesen
    ''' wird
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    <ComponentModel.Category("Layout")>
    <ComponentModel.Description(
      "Ermittelt die Mindestgröße automatisch aus dem LayoutControl.")>
    Public Property AutoMinimumSize As Boolean = False
    ''' <summary>
    ''' Flag bei accessor-aufnehmenden Steuerlementen, ob die Zeilenhoehe etc.
    ''' automatisch auf Standardwerte setzen oder nicht
    ''' </summary>
    <ComponentModel.DefaultValue(True)>
    <ComponentModel.Category("Layout")>
    <ComponentModel.Description(
      "Setzt Zeilenhöhe und Beschriftungsausrichtung im LayoutControl automatisch.")>
    Public Property AutoLayoutZeilen As Boolean = True

    ''' <summary>
    ''' Merkmal, dass das Steuerelement seine Hoehe in einen uebergeordneten
    ''' LayoutControl selbsttaetig meldet (siehe <see cref="MeldeInhaltshoehe"/>)
    ''' </summary>
    <ComponentModel.DefaultValue(False)>
    <ComponentModel.Category("Layout")>
    <ComponentModel.Description(
      "Meldet dem aufnehmenden LayoutControl die Höhe des Inhalts.")>
    Public Property AutoInhaltshoehe As Boolean = False

    ''' <summary>
    ''' Die Hoehe, mit der die Inhalte in voller Groesse angezeigt werden. Bei einem
    ''' AutoInhaltshoehe -Steuerelement wird die Standard-Groesse zurueck gegeben,
    ''' wenn es sich nicht in einem LayoutControl befindet.
    ''' </summary>
    <ComponentModel.Browsable(False)>
    Public Overridable ReadOnly Property GewuenschteHoehe As Integer
      Get
        ' Use the control's own height when there is no LayoutControl, or when it has no height
        ' yet because it is not displayed.
        Dim oLayout = FindLayoutControl(Me)
        If oLayout Is Nothing Then Return MyBase.Height
        If oLayout.Height < 1 Then Return MyBase.Height
        ' Example: a LayoutControl 300 high inside a control with a 4 pixel border (Height 304,
        ' ClientSize 300) gives 300 + 4 = 304.
        Return oLayout.Height + Aussenmass(oLayout)
      End Get
    End Property

    ''' <summary>
    ''' -1 means "nothing reported yet". The base property never yields a negative height, so the
    ''' first call always raises Changed.
    ''' </summary>
    Private _GemeldeteHoehe As Integer = -1

    ''' <summary>
    ''' Gibt die Hoehe nach aussen bei Aenderung weiter, wenn AutoInhaltshoehe
    ''' auf <c>true</c> gesetzt ist. Fuer redundante Meldungen wird das Event
    ''' Changed unterdrueckt
    ''' </summary>
    Public Sub MeldeInhaltshoehe()
      If Not _AutoInhaltshoehe Then Return
      Dim neu = GewuenschteHoehe
      ' Changed is raised only on a real change, so the host does not relayout for repeated calls
      ' with the same height.
      If neu = _GemeldeteHoehe Then Return
      ' Store the height before raising Changed, so a handler that calls back here sees the same
      ' value and returns.
      _GemeldeteHoehe = neu
      RaiseEvent Changed(Me, EventArgs.Empty)
    End Sub

    ''' <inheritdoc />
    Public ReadOnly Property MinSize As Drawing.Size Implements DevExpress.Utils.Controls.IXtraResizableControl.MinSize
      Get
        ' Without AutoInhaltshoehe only a 1x1 minimum is claimed, so the host can size the control
        ' freely.
        If Not _AutoInhaltshoehe Then Return New Drawing.Size(1, 1)
        ' Width 0 leaves the width open. The height equals MaxSize, so the host row is fixed to
        ' GewuenschteHoehe.
        Return New Drawing.Size(0, GewuenschteHoehe)
      End Get
    End Property

    ''' <inheritdoc />
    Public ReadOnly Property MaxSize As Drawing.Size Implements DevExpress.Utils.Controls.IXtraResizableControl.MaxSize
      Get
        If Not _AutoInhaltshoehe Then Return New Drawing.Size(0, 0)
        ' Breite frei, aber die gewuenschte Hoehe als Maximum fest behaupten. So liefert
        ' ein LayoutControl in einer Fest-Zeile die damit uebereinstimmende
        ' Mindesthoehe, statt den Inhalt zu strecken oder zu Quetschen
        Return New Drawing.Size(0, GewuenschteHoehe)
      End Get
    End Property

    ''' <inheritdoc />
    Public ReadOnly Property IsCaptionVisible As Boolean Implements DevExpress.Utils.Controls.IXtraResizableControl.IsCaptionVisible
      Get
        Return False
      End Get
    End Property

    ''' <inheritdoc />
    Public Event Changed As EventHandler Implements DevExpress.Utils.Controls.IXtraResizableControl.Changed

    ''' <summary>
    ''' Die Hoehe zwischen diesem Steuerelement und dem Inhalt eines LayoutControls
    ''' </summary>
    ''' <param name="oLayout">Zeiger auf das LayoutControl</param>
    ''' <returns>Die Hoehendifferenz, mindestens Null</returns>
    Private Function Aussenmass(oLayout As Windows.Forms.Control) As Integer
      ' Das LayoutControl finden
      Dim oLay = oLayout
      ' Climb from the found LayoutControl to the child of this control that holds it. If this
      ' control is not an ancestor, the climb stops at the topmost parent.
      Do While oLay.Parent IsNot Nothing AndAlso oLay.Parent IsNot Me
        oLay = oLay.Parent
      Loop
      ' Die Differenz muss zwischen dem eigenen Rand und dem der sichtbaren Grafik
      ' gebildet werden
      Dim iHoehe = Height - ClientSize.Height
      ' Weg um die Raender, das LayoutControl verwendet aber den vollen Raum
      If oLay IsNot oLayout Then iHoehe += ClientSize.Height - oLay.Height
      ' Example: Height 310, ClientSize 300, holding child 280 high gives 10 + 20 = 30. A negative
      ' result is clamped to 0.
      Return Math.Max(0, iHoehe)
    End Function

    ''' <summary>
    ''' Row heights and group headers are set before MyBase.OnLoad, so Load handlers already see the
    ''' final layout.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
      Me.ApplyLayoutZeilen()
      Me.ApplyGruppenkopf()
      MyBase.OnLoad(e)
      ' The minimum size is measured after the base load, because it needs the layout sizes that
      ' were just set.
      ApplyLayoutMetrics()
      clsDatumsfeld.AlleEinrichten(Me)
      clsSchreibschutz.AlleEinrichten(Me)
    End Sub

    ''' <summary>
    ''' The base call comes first, so the children are already rescaled to the new DPI before
    ''' anything is measured.
    ''' </summary>
    Protected Overrides Sub OnDpiChangedAfterParent(e As EventArgs)
      MyBase.OnDpiChangedAfterParent(e)
      ' Die Mindestgroesse muss nach dem Hochskalieren neu gemessen werden
      Me.MinimumSize = Drawing.Size.Empty
      ' Only the group headers and metrics are applied again here. ApplyLayoutZeilen runs in
      ' OnLoad only.
      Me.ApplyGruppenkopf()
      ApplyLayoutMetrics()
    End Sub

    ''' <summary>
    ''' Setzt die Hoehe der Layout-Zeilen auf den Standard.
    ''' </summary>
    Protected Overridable Sub ApplyLayoutZeilen()
      If Not _AutoLayoutZeilen Then Return
      ' The control's Font is passed, so the standard row heights follow the font size.
      clsLayoutZeilen.ApplyZeilenmasseAlle(Me, Font)
    End Sub

    ''' <summary>
    ''' Setzt den SolidFillStyle von ersten Ebene bei Layout-Control mit Gruppen.
    ''' Dies muss wegen des Fehlers in Designer des Lay-outs erfolgen
    ''' </summary>
    Private Sub ApplyGruppenkopf()
      clsLayoutZeilen.ApplyGruppenkopfAlle(Me, Font)
    End Sub

    ''' <summary>
    ''' Setzt die Mindestgroesse aus dem bevorzugten Zuschnitt des enthaltenen
    ''' LayoutControls, wenn <see cref="AutoMinimumSize"/> gesetzt ist.
    ''' </summary>
    Protected Overridable Sub ApplyLayoutMetrics()
      If Not AutoMinimumSize Then Return
      ' Eine Hoehen- und Breite ist nur verfuegbar, wenn global ein Steuerelement
      ' angezeigt wird. Dann muss auch ein LayoutControl vorhanden sein
      Dim oLay = FindLayoutControl(Me)
      If oLay Is Nothing Then Return
      ' Hoehe oder Breite sind Null, wenn das Steuerelement nur als Baustein begreift und
      ' nicht angezeigt wird
      If oLay.Width <= 0 OrElse oLay.Height <= 0 Then Return
      ' Zuschnitt holen
      Dim oZuschnitt = oLay.GetPreferredSize(Drawing.Size.Empty)
      ' Es gibt keinen Zuschnitt, wenn kein Element im Layot-Control ist
      If oZuschnitt.Width <= 0 OrElse oZuschnitt.Height <= 0 Then Return
      ' Die Differenz kann ungleich Null sein, Rahmen usw.
      Dim iRandBreite = Width - oLay.Width
      ' Example: an outer size of 400x300 with a LayoutControl of 380x290 gives borders of 20x10. A
      ' preferred size of 350x250 then gives MinimumSize 370x260.
      Dim iRandHoehe = Height - oLay.Height
      MinimumSize = New Drawing.Size(oZuschnitt.Width + iRandBreite,
        oZuschnitt.Height + iRandHoehe)

    End Sub

    ''' <summary>
    ''' Sucht das im Parent enthaltene erste LayoutControl.
    ''' </summary>
    ''' <param name="Parent">Das Elternsteuerement</param>
    ''' <returns>Die Fundstelle oder <c>Nothing</c></returns>
    Protected Shared Function FindLayoutControl(Parent As Windows.Forms.Control) _
    As LayoutControl
      ' A Nothing parent yields Nothing instead of an exception, which also ends the recursion.
      If Parent Is Nothing Then Return Nothing
      ' Im ersten Ebenen suchen
      For Each oControl As Windows.Forms.Control In Parent.Controls
        Dim oRet = TryCast(oControl, LayoutControl)
        If oRet IsNot Nothing Then Return oRet
      Next
      ' Und rekursive ggf. tiefer finden
      For Each oControl As Windows.Forms.Control In Parent.Controls
        Dim oRet = FindLayoutControl(oControl)
        If oRet IsNot Nothing Then Return oRet
      Next
      ' Nothing when no LayoutControl exists anywhere below the parent.
      Return Nothing
    End Function

  End Class
End Namespace
