Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports Padding = DevExpress.XtraLayout.Utils.Padding

Namespace DevEx

  ''' <summary>
  ''' Shared helpers that size rows, group headers and root padding of LayoutControls from a font.
  ''' The instance has no state.
  ''' </summary>
  Public Class clsLayoutZeilen

    'Zeilenabstand der LayoutControls
    Public Const Zeilenabstand As Integer = 0

    'Faktor von Feldhöhe zu Schrifthöhe
    Private Const FeldhoeheJeSchrift As Double = 1.4

    'Schrifthöhe, bei der die Kopfhöhen ihren Vorgabewert haben
    Private Const Entwurfsschrifthoehe As Integer = 14

    'Padding weniger knapp als bei DevExpress
    Private Const cRand As Integer = 6

    'Padding-Vorgabe von DevExpress; nur ein Layout mit dieser Vorgabe bekommt cRand.
    Private Const cVorgabeDevExpress As Integer = 10

    'Projektweite Kopfhöhen bei der Entwurfsschrift
    Private Shared _Gruppenkopfhoehe As Integer = 30
    Private Shared _Kartenkopfhoehe As Integer = 23

    Public Sub New()

    End Sub

#Region "Gruppenkopfhöhe"

    ''' <summary>
    ''' Projektweite Vorgabehöhe der Gruppenköpfe mit Titelstil bei der Entwurfsschrift (Pixel, nicht negativ).
    ''' </summary>
    Public Shared Property Gruppenkopfhoehe As Integer
      Get
        Return _Gruppenkopfhoehe
      End Get
      Set
        ' Negative values are stored as 0, and a height of 0 switches that header kind off,
        ' because SetGruppenkopfhoehe ignores heights below 1.
        _Gruppenkopfhoehe = Math.Max(0, Value)
      End Set
    End Property

    ''' <summary>
    ''' Projektweite Vorgabehöhe der Gruppenköpfe mit Standardstil bei der Entwurfsschrift (Pixel, nicht negativ).
    ''' </summary>
    Public Shared Property Kartenkopfhoehe As Integer
      Get
        Return _Kartenkopfhoehe
      End Get
      Set
        _Kartenkopfhoehe = Math.Max(0, Value)
      End Set
    End Property

    ''' <summary>
    ''' Gruppenkopfhöhe, an die Schrift oSchrift skaliert.
    ''' </summary>
    Public Shared Function Kopfhoehe(ByVal oSchrift As Drawing.Font) As Integer
      Return Skaliert(_Gruppenkopfhoehe, oSchrift)
    End Function

    ''' <summary>
    ''' Kartenkopfhöhe, an die Schrift oSchrift skaliert.
    ''' </summary>
    Public Shared Function KartenkopfhoeheBei(ByVal oSchrift As Drawing.Font) As Integer
      Return Skaliert(_Kartenkopfhoehe, oSchrift)
    End Function

    ''' <summary>
    ''' Scales iMass linearly from the design font height of 14. Example: 30 at font height 21 gives
    ''' 30 * 21 / 14 = 45. A missing font or a height below 1 returns iMass unscaled; iMass below 1
    ''' returns 0.
    ''' </summary>
    Private Shared Function Skaliert(ByVal iMass As Integer, ByVal oSchrift As Drawing.Font) As Integer
      If iMass < 1 Then Return 0
      If oSchrift Is Nothing OrElse oSchrift.Height < 1 Then Return iMass
      ' The division is floating point, and CInt rounds to the nearest integer, with ties to even.
      ' Example: 23 * 15 / 14 = 24.64 gives 25.
      Return CInt(iMass * oSchrift.Height / Entwurfsschrifthoehe)
    End Function

    ''' <summary>
    ''' Wendet die Kopfhöhen auf alle Layoutcontrols unter oParent an.
    ''' </summary>
    Public Shared Sub ApplyGruppenkopfAlle(ByVal oParent As Control, ByVal oSchrift As Drawing.Font)
      If oParent Is Nothing Then Return
      For Each oLayout As LayoutControl In FindLayoutControls(oParent)
        ApplyGruppenkopf(oLayout, oSchrift)
      Next
    End Sub

    ''' <summary>
    ''' Wendet die Kopfhöhen auf alle Gruppen eines Layoutcontrols an, je nach wirksamem Gruppenstil.
    ''' </summary>
    Public Shared Sub ApplyGruppenkopf(ByVal oLayout As LayoutControl, ByVal oSchrift As Drawing.Font)
      If oLayout Is Nothing Then Return

      Dim iKopf As Integer = Kopfhoehe(oSchrift)
      Dim iKarte As Integer = KartenkopfhoeheBei(oSchrift)
      ' Returns only when both heights are 0. If just one is 0, SetGruppenkopfhoehe skips the
      ' groups of that style.
      If iKopf < 1 AndAlso iKarte < 1 Then Return

      ' EndUpdate sits in Finally so an exception cannot leave the layout locked.
      oLayout.BeginUpdate()
      Try
        For Each oElement As BaseLayoutItem In oLayout.Items
          Dim oGruppe As LayoutControlGroup = TryCast(oElement, LayoutControlGroup)
          If oGruppe Is Nothing Then Continue For
          ' Groups of any other effective style keep their header.
          Select Case WirksamerStil(oLayout, oGruppe)
            Case GroupStyle.Title
              SetGruppenkopfhoehe(oGruppe, iKopf)
            Case GroupStyle.Standard
              SetGruppenkopfhoehe(oGruppe, iKarte)
          End Select
        Next
      Finally
        oLayout.EndUpdate()
      End Try

    End Sub

    ''' <summary>
    ''' Liefert den wirksamen Gruppenstil einer Layoutgruppe. Ist er an der Gruppe nicht gesetzt, gilt der des
    ''' oLayout; ist er auch dort nicht gesetzt, gilt der Standardstil.
    ''' </summary>
    Public Shared Function WirksamerStil(ByVal oLayout As LayoutControl, ByVal oGruppe As LayoutControlGroup) As GroupStyle
      ' oGruppe must not be Nothing; oLayout may be Nothing.
      Dim eStil As GroupStyle = oGruppe.GroupStyle
      If eStil = GroupStyle.Inherited AndAlso oLayout IsNot Nothing Then eStil = oLayout.OptionsView.GroupStyle
      If eStil = GroupStyle.Inherited Then eStil = GroupStyle.Standard
      Return eStil
    End Function

    ''' <summary>
    ''' Setzt die Kopfhöhe der Gruppe. Ein eigenes Bild der Gruppe bleibt erhalten und bekommt oben und unten
    ''' Padding; sonst hält ein 1 Pixel breites Platzhalterbild die Höhe fest.
    ''' </summary>
    Public Shared Sub SetGruppenkopfhoehe(ByVal oGruppe As LayoutControlGroup, ByVal iHoehe As Integer)
      If oGruppe Is Nothing OrElse iHoehe < 1 Then Return
      ' A group without a visible caption and border has no header to size.
      If Not oGruppe.TextVisible OrElse Not oGruppe.GroupBordersVisible Then Return
      'Gruppen in einer Registerkartengruppe bleiben unberührt
      If oGruppe.ParentTabbedGroup IsNot Nothing Then Return

      Dim eKopfbild As LayoutGroupCaptionImageOptions = oGruppe.CaptionImageOptions
      If eKopfbild.Image IsNot Nothing AndAlso Not IstPlatzhalter(eKopfbild.Image) Then
        ' The missing height is split between top and bottom, with the odd pixel at the bottom.
        ' Example: height 30 with a 15 pixel image gives 7 on top and 8 below.
        Dim iZusatz As Integer = iHoehe - eKopfbild.Image.Height
        ' An image as tall as or taller than iHoehe keeps its current padding.
        If iZusatz <= 0 Then Return
        Dim eLuecke As Padding = eKopfbild.Padding
        eKopfbild.Padding = New Padding(eLuecke.Left, eLuecke.Right, iZusatz \ 2, iZusatz - iZusatz \ 2)
      Else
        'Ein Bild aus einer Bildersammlung bleibt erhalten.
        If eKopfbild.Image Is Nothing AndAlso eKopfbild.HasImage Then Return
        ' On repeated calls with the same height, the placeholder stays and no new bitmap is
        ' created.
        If IstPlatzhalter(eKopfbild.Image) AndAlso eKopfbild.Image.Height = iHoehe Then Return
        Dim oAltesBild As Drawing.Image = eKopfbild.Image
        eKopfbild.Image = New Drawing.Bitmap(1, iHoehe) With {.Tag = GetType(clsLayoutZeilen)}
        ' Only a placeholder made here is freed. One set by a caller may be cached and set again there.
        If oAltesBild IsNot Nothing AndAlso Object.Equals(oAltesBild.Tag, GetType(clsLayoutZeilen)) Then oAltesBild.Dispose()
        ' The left padding of -1 takes back the pixel the placeholder occupies.
        eKopfbild.Padding = New Padding(-1, 0, 0, 0)
      End If
    End Sub

    ''' <summary>
    ''' Any image exactly 1 pixel wide counts as a placeholder, so SetGruppenkopfhoehe will replace
    ''' it.
    ''' </summary>
    Private Shared Function IstPlatzhalter(ByVal oBild As Drawing.Image) As Boolean
      Return oBild IsNot Nothing AndAlso oBild.Width = 1
    End Function

#End Region

#Region "Zeilenmaß"

    ''' <summary>
    ''' Setzt die Zeilenmaße aller Layoutcontrols unter oParent, je Layoutcontrol entsprechend ApplyZeilenmasse.
    ''' </summary>
    Public Shared Sub ApplyZeilenmasseAlle(ByVal oParent As Control, ByVal oSchrift As Drawing.Font)
      If oParent Is Nothing Then Return
      For Each oLayout As LayoutControl In FindLayoutControls(oParent)
        ApplyZeilenmasse(oLayout, oSchrift)
      Next
    End Sub

    ''' <summary>
    ''' Depth-first, with a parent listed before its nested LayoutControls. The recursion also
    ''' descends into LayoutControls that were found.
    ''' </summary>
    Private Shared Function FindLayoutControls(ByVal oParent As Control) As List(Of LayoutControl)
      Dim oGefunden As New List(Of LayoutControl)
      If oParent Is Nothing Then Return oGefunden

      For Each oChild As Control In oParent.Controls
        'Ein ctlBase ohne AutoLayoutZeilen wird samt Kindern übersprungen.
        Dim oCtlBase As ctlBase = TryCast(oChild, ctlBase)
        If oCtlBase IsNot Nothing AndAlso Not oCtlBase.AutoLayoutZeilen Then Continue For

        Dim oLayout As LayoutControl = TryCast(oChild, LayoutControl)
        If oLayout IsNot Nothing Then oGefunden.Add(oLayout)

        'Rekursion
        oGefunden.AddRange(FindLayoutControls(oChild))
      Next

      Return oGefunden
    End Function

    ''' <summary>
    ''' Setzt die Zeilen- und Eingabemaße aller Layoutfelder eines LayoutControls.
    ''' Einzeilige Felder bekommen die Zeilenhöhe (zuzüglich einer Beschriftung über oder unter dem Feld) und eine
    ''' vertikal mittige Beschriftung; Optionsgruppen eine Höhe nach Zeilenzahl; mehrzeilige Felder eine Beschriftung
    ''' oben. Felder mit eigenen Maßen behalten ihre Höhe.
    ''' </summary>
    Public Shared Sub ApplyZeilenmasse(ByVal oLayout As LayoutControl, ByVal oSchrift As Drawing.Font)
      If oLayout Is Nothing Then Return
      ' Without a usable font, Zeilenhoehe would be 0, so nothing is changed.
      If oSchrift Is Nothing OrElse oSchrift.Height < 1 Then Return
      oLayout.BeginUpdate()
      Try
        ZeilenmasseSetzen(oLayout, oSchrift)
      Finally
        oLayout.EndUpdate()
      End Try
    End Sub

    Private Shared Sub ZeilenmasseSetzen(ByVal oLayout As LayoutControl, ByVal oSchrift As Drawing.Font)
      Dim iZeile As Integer = Zeilenhoehe(oSchrift)
      ' The root padding is adjusted before the items are sized.
      RandSetzen(oLayout)

      For Each oElement As BaseLayoutItem In oLayout.Items
        Dim oItem As LayoutControlItem = TryCast(oElement, LayoutControlItem)
        If oItem Is Nothing Then Continue For
        If oItem.Control Is Nothing Then Continue For

        ' SetItemHeight switches an item to Custom. After a first run, single-line items therefore
        ' keep that height, and later runs with another font only re-center their captions.
        If oItem.SizeConstraintsType = SizeConstraintsType.Custom Then
          'Eigene Maße bleiben; nur die Beschriftung eines einzeiligen Feldes wird mittig ausgerichtet.
          If IstEinzeilig(oItem.Control) Then SetItemCaptionMitte(oItem)
        Else
          ' RadioGroup is checked before IstEinzeilig so option groups get their height from their
          ' row count.
          Dim oGruppe As RadioGroup = TryCast(oItem.Control, RadioGroup)
          If oGruppe IsNot Nothing Then
            SetItemHeight(oItem, OptionsgruppenHoehe(oGruppe, iZeile))
            SetItemCaptionOben(oItem)
          Else
            If Not IstEinzeilig(oItem.Control) Then
              SetItemCaptionOben(oItem)
            Else
              ' Example: font height 15 gives a row of 26. A caption on top with
              ' TextToControlDistance 5 adds 15 + 5, so the item is 46 high.
              SetItemHeight(oItem, iZeile + BeschriftungUeberFeld(oItem, oSchrift))
            End If
          End If
        End If
      Next
    End Sub

    ''' <summary>
    ''' Höhe der Beschriftung, wenn sie über oder unter dem Eingabefeld steht (Pixel), sonst 0.
    ''' </summary>
    Private Shared Function BeschriftungUeberFeld(ByVal oItem As LayoutControlItem, ByVal oSchrift As Drawing.Font) As Integer
      If Not oItem.TextVisible Then Return 0
      Select Case oItem.TextLocation
        Case Locations.Top, Locations.Bottom
          Return oSchrift.Height + oItem.TextToControlDistance
      End Select
      Return 0
    End Function

    Private Shared Sub RandSetzen(ByVal oLayout As LayoutControl)
      If oLayout Is Nothing Then Return
      If oLayout.Root Is Nothing Then Return

      Dim eRand As Padding = oLayout.Root.Padding
      ' Only a root padding of exactly 10 on all four sides is replaced, so any padding set by
      ' hand stays.
      If eRand.Left <> cVorgabeDevExpress Then Return
      If eRand.Top <> cVorgabeDevExpress Then Return
      If eRand.Right <> cVorgabeDevExpress Then Return
      If eRand.Bottom <> cVorgabeDevExpress Then Return

      oLayout.Root.Padding = New Padding(cRand, cRand, cRand, cRand)
    End Sub

    ''' <summary>
    ''' Soll-Höhe einer Optionsgruppe (RadioGroup): Zeilenzahl aus Werten und Spaltenzahl mal Zeilenhöhe iZeile,
    ''' zuzüglich einer halben Zeile.
    ''' </summary>
    Private Shared Function OptionsgruppenHoehe(ByVal oGruppe As RadioGroup, ByVal iZeile As Integer) As Integer
      ' A Columns value of 0 or below counts as one column.
      Dim iSpalten As Integer = Math.Max(1, oGruppe.Properties.Columns)
      Dim iZeilen As Integer = CInt(Math.Ceiling(oGruppe.Properties.Items.Count / iSpalten))
      If iZeilen < 1 Then iZeilen = 1
      ' Example: 5 items in 2 columns give 3 rows. With a row of 26 that is 3 * 26 + 13 = 91.
      ' Without items, one row is used.
      Return iZeilen * iZeile + iZeile \ 2
    End Function

    ''' <summary>
    ''' Liefert das für die Schrift oSchrift genormte Zeilenmaß.
    ''' </summary>
    Public Shared Function Zeilenhoehe(ByVal oSchrift As Drawing.Font) As Integer
      If oSchrift Is Nothing OrElse oSchrift.Height < 1 Then Return 0
      ' Example: font height 15 gives CInt(21.0) + 15 \ 3 = 21 + 5 = 26. Font height 16 gives
      ' CInt(22.4) + 5 = 27.
      Return CInt(oSchrift.Height * FeldhoeheJeSchrift) + oSchrift.Height \ 3 + Zeilenabstand
    End Function

    ''' <summary>
    ''' Einzeilige Eingabesteuerung mit fester Zeilenhöhe.
    ''' </summary>
    Private Shared Function IstEinzeilig(ByVal oControl As Control) As Boolean
      If oControl Is Nothing Then Return False
      ' The memo checks must stay ahead of the TextEdit check, because MemoEdit derives from
      ' TextEdit and would otherwise count as single-line.
      Dim oEingabe As Eingabe = TryCast(oControl, Eingabe)
      If oEingabe IsNot Nothing Then Return Not oEingabe.IsMultiLine
      If TypeOf oControl Is EingabeTextMemo Then Return False
      If TypeOf oControl Is DevExpress.XtraEditors.MemoEdit Then Return False
      If TypeOf oControl Is IEinzeiligesFeld Then Return True
      'Eigene Eingabefelder
      If TypeOf oControl Is EingabeText Then Return True
      If TypeOf oControl Is EingabePassword Then Return True
      If TypeOf oControl Is EingabeComboListBox Then Return True
      If TypeOf oControl Is EingabeFileDialog Then Return True
      If TypeOf oControl Is EingabeTextButton Then Return True
      If TypeOf oControl Is FilterTextBox Then Return True
      'DevEx-Eingabefelder
      If TypeOf oControl Is DevExpress.XtraEditors.TextEdit Then Return True
      If TypeOf oControl Is DevExpress.XtraEditors.ComboBoxEdit Then Return True
      If TypeOf oControl Is DevExpress.XtraEditors.DateEdit Then Return True
      If TypeOf oControl Is DevExpress.XtraEditors.SpinEdit Then Return True
      If TypeOf oControl Is DevExpress.XtraEditors.CheckEdit Then Return True
      If TypeOf oControl Is DevExpress.XtraEditors.ButtonEdit Then Return True
      If TypeOf oControl Is DevExpress.XtraEditors.LookUpEdit Then Return True
      If TypeOf oControl Is DevExpress.XtraEditors.GridLookUpEdit Then Return True
      Return False
    End Function

    ''' <summary>
    ''' Setzt die Höhe des Layoutfelds fest auf iHoehe (Pixel).
    ''' </summary>
    Public Shared Sub SetItemHeight(ByVal oItem As LayoutControlItem, ByVal iHoehe As Integer)
      If oItem Is Nothing OrElse iHoehe < 1 Then Return
      ' The Custom setting makes later ZeilenmasseSetzen runs leave this height alone.
      oItem.SizeConstraintsType = SizeConstraintsType.Custom
      ' A width of 0 leaves the width unconstrained; only the height is fixed.
      oItem.MinSize = New Drawing.Size(0, iHoehe)
      oItem.MaxSize = New Drawing.Size(0, iHoehe)
      SetItemCaptionMitte(oItem)
    End Sub

    ''' <summary>
    ''' Richtet die Beschriftung vertikal mittig aus.
    ''' </summary>
    Public Shared Sub SetItemCaptionMitte(ByVal oItem As LayoutControlItem)
      If oItem Is Nothing Then Return
      oItem.AppearanceItemCaption.TextOptions.VAlignment = VertAlignment.Center
      ' Without UseTextOptions the VAlignment set above is not applied.
      oItem.AppearanceItemCaption.Options.UseTextOptions = True
    End Sub

    ''' <summary>
    ''' Richtet die Beschriftung vertikal oben aus.
    ''' </summary>
    Public Shared Sub SetItemCaptionOben(ByVal oItem As LayoutControlItem)
      If oItem Is Nothing Then Return
      oItem.AppearanceItemCaption.TextOptions.VAlignment = VertAlignment.Top
      oItem.AppearanceItemCaption.Options.UseTextOptions = True
    End Sub

#End Region

#Region "Ein- und ausblendbare Elemente"

    ''' <summary>
    ''' Blendet ein Element ein oder aus. Das ausgeblendete Element bleibt in der Anpassungsliste erhalten. Beim
    ''' Einblenden wird ein noch nicht platziertes Element an oBezug nach eEinfuegen eingesetzt, sofern oBezug
    ''' platziert ist.
    ''' </summary>
    Public Shared Sub ElementZeigen(ByVal oElement As BaseLayoutItem, ByVal bSichtbar As Boolean, ByVal oBezug As BaseLayoutItem, ByVal eEinfuegen As InsertType)
      ' In every case that does not fit the rules below, the call does nothing and reports no
      ' error.
      If oElement Is Nothing Then Return
      If bSichtbar Then
        If oElement.Parent IsNot Nothing Then Return
        If oBezug Is Nothing OrElse oBezug.Parent Is Nothing Then Return
        oElement.RestoreFromCustomization(oBezug, eEinfuegen)
      Else
        If oElement.Parent IsNot Nothing Then oElement.HideToCustomization()
      End If
    End Sub

    ''' <summary>
    ''' Blendet eine Formularzeile über ihrem Nachfolger ein oder aus. Eine eingeblendete Zeile wird zum
    ''' Nachfolger der nächsten.
    ''' </summary>
    Public Shared Sub ZeileZeigen(ByVal oZeile As BaseLayoutItem, ByVal bSichtbar As Boolean, ByRef oNachfolger As BaseLayoutItem)
      If oZeile Is Nothing Then Return
      ElementZeigen(oZeile, bSichtbar, oNachfolger, InsertType.Top)
      ' oNachfolger moves only if the row was really placed. Callers pass the same variable from
      ' the bottom row upward, so a hidden row leaves the next row anchored to the last visible
      ' one.
      If bSichtbar AndAlso oZeile.Parent IsNot Nothing Then oNachfolger = oZeile
    End Sub

#End Region

#Region "Festhalten des Gruppenkopfes"

    ''' <summary>
    ''' Result of KopfFesthalten: the wrapper that now sits in place of the layout, and the root
    ''' group of the new header bar.
    ''' </summary>
    Public NotInheritable Class FesteSeite
      Public ReadOnly Property Huelle As PanelControl
      Public ReadOnly Property Kopf As LayoutControlGroup

      Friend Sub New(ByVal oHuelle As PanelControl, ByVal oKopf As LayoutControlGroup)
        _Huelle = oHuelle
        _Kopf = oKopf
      End Sub
    End Class

    ''' <summary>
    ''' Löst den Gruppenkopf der Wurzelgruppe von oLayout als eigene feste Leiste ab; oLayout liegt darunter in einer
    ''' Hülle an seiner bisherigen Stelle. Ohne sichtbaren Kopf ist die Rückgabe Nothing.
    ''' </summary>
    Public Shared Function KopfFesthalten(ByVal oLayout As LayoutControl) As FesteSeite
      ' A parent is required because the wrapper takes the layout's place in it.
      If oLayout Is Nothing OrElse oLayout.Parent Is Nothing Then Return Nothing
      Dim oKopfGruppe As LayoutControlGroup = oLayout.Root
      If oKopfGruppe Is Nothing Then Return Nothing
      If Not oKopfGruppe.TextVisible OrElse Not oKopfGruppe.GroupBordersVisible Then Return Nothing
      Dim oEltern As Control = oLayout.Parent
      ' The index is read before reparenting; afterwards the layout is no longer in
      ' oEltern.Controls.
      Dim iIndex As Integer = oEltern.Controls.GetChildIndex(oLayout)
      Dim eRand As Padding = oKopfGruppe.Padding

      'Fester Kopf
      Dim oKopf As New LayoutControl
      oKopf.Name = oLayout.Name & "Kopf"
      oKopf.TabStop = False
      oKopf.AllowCustomization = False
      oKopf.Font = oLayout.Font
      Dim oKopfGruppeK As LayoutControlGroup = oKopf.Root

      oKopfGruppeK.GroupStyle = oKopfGruppe.GroupStyle
      oKopfGruppeK.GroupBordersVisible = True
      oKopfGruppeK.TextVisible = True
      oKopfGruppeK.Text = oKopfGruppe.Text
      oKopfGruppeK.EnableIndentsWithoutBorders = DefaultBoolean.True
      oKopfGruppeK.AppearanceGroup.Assign(oKopfGruppe.AppearanceGroup)
      oKopfGruppeK.CaptionImageOptions.Image = oKopfGruppe.CaptionImageOptions.Image
      oKopfGruppeK.CaptionImageOptions.Padding = oKopfGruppe.CaptionImageOptions.Padding
      ' The header keeps only the left and right padding; top and bottom stay with the body.
      oKopfGruppeK.Padding = New Padding(eRand.Left, eRand.Right, 0, 0)
      oKopfGruppeK.HeaderButtonsLocation = oKopfGruppe.HeaderButtonsLocation

      'Buttons
      Dim oKopfbuttons As New List(Of IBaseButton)
      ' The buttons are copied first so the collection is not changed while it is being
      ' enumerated.
      For Each oButton As IBaseButton In oKopfGruppe.CustomHeaderButtons
        oKopfbuttons.Add(oButton)
      Next
      For Each oButton As IBaseButton In oKopfbuttons
        oKopfGruppe.CustomHeaderButtons.Remove(oButton)
        oKopf.Root.CustomHeaderButtons.Add(oButton)
      Next

      'Die Höhe des Kopfes folgt der Mindesthöhe seiner Gruppe.
      AddHandler oKopf.LayoutUpdate,
        Sub(sender As Object, e As EventArgs)
          Dim iHoehe As Integer = oKopf.Root.MinSize.Height
          ' Only a positive minimum height that differs from the current one is applied, which
          ' avoids setting Height again on every update.
          If iHoehe > 0 AndAlso oKopf.Height <> iHoehe Then oKopf.Height = iHoehe
        End Sub

      'Layout ohne Kopf
      oKopfGruppe.EnableIndentsWithoutBorders = DefaultBoolean.True
      ' The body loses its border and caption image, which now belong to the header. Its top and
      ' bottom padding is kept.
      oKopfGruppe.GroupBordersVisible = False
      oKopfGruppe.CaptionImageOptions.Image = Nothing
      oKopfGruppe.Padding = New Padding(eRand.Left, eRand.Right, eRand.Top, eRand.Bottom)

      'Huelle und Rahmen
      Dim oPanelHuelle = New PanelControl With {.Name = oLayout.Name & "Huelle",
          .BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder,
          .Bounds = oLayout.Bounds,
          .Dock = oLayout.Dock,
          .Anchor = oLayout.Anchor}
      Dim oPanelRahmen = New PanelControl With {.Name = oLayout.Name & "Rahmen",
                                                .Dock = DockStyle.Fill}

      ' ResumeLayout sits in Finally, so layout of the parent resumes even if the reparenting
      ' fails.
      oEltern.SuspendLayout()
      Try
        oEltern.Controls.Add(oPanelHuelle)
        ' The wrapper takes the layout's old index, so docking order and z-order stay unchanged.
        oEltern.Controls.SetChildIndex(oPanelHuelle, iIndex)

        oLayout.Parent = oPanelRahmen
        oLayout.Dock = DockStyle.Fill
        oLayout.Visible = True
        ' Adding the Fill frame before the Top header lets the header claim its strip first and
        ' the frame fill the rest. Swapping the two Adds changes which control gets the space.
        oPanelHuelle.Controls.Add(oPanelRahmen)

        oKopf.Dock = DockStyle.Top
        ' At least 1 pixel until the LayoutUpdate handler sets the real height.
        oKopf.Height = Math.Max(1, oKopf.Root.MinSize.Height)
        oPanelHuelle.Controls.Add(oKopf)
      Finally
        oEltern.ResumeLayout()
      End Try

      Return New FesteSeite(oPanelHuelle, oKopf.Root)
    End Function

#End Region

  End Class

End Namespace
