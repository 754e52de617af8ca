' Builds a DevExpress accordion that fills an owner control, adds expanded groups holding content
' controls and check context buttons on them, and keeps the heights of resizable groups in the
' registry. ErzeugeAkkordeon has to run first, because AddGruppe adds to the accordion it stores
' in _Accordion. clsBereichshoehen works on groups that AddGruppe returned: Anmelden registers
' them and hooks their size changes, and Anwenden sets the stored heights. Gespeichert writes a
' height only after the user resizes a group, because Anwenden switches saving off while it runs.
' Heights are saved only once AppTitle is set.
Imports DevExpress.XtraBars.Navigation

Namespace DevEx

    ''' <summary>
    ''' Accordion with several groups (one per content control), as the Details panels build it,
    ''' and the remembered heights of their resizable groups.
    ''' </summary>
    Partial Public Class clsAccordion

        Public Function ErzeugeAkkordeon(owner As System.Windows.Forms.Control) As AccordionControl
            ' Overwrites _Accordion, so later AddGruppe calls add their groups to this new
            ' accordion.
            _Accordion = New AccordionControl With {.Dock = System.Windows.Forms.DockStyle.Fill, .ScrollBarMode = ScrollBarMode.Auto, .Name = "AccordionControl"}
            owner.Controls.Add(_Accordion)
            ' Index 0 puts the accordion at the front of the z-order, so WinForms docks it last
            ' and Fill takes the space left by the owner's other docked children.
            owner.Controls.SetChildIndex(_Accordion, 0)
            Return _Accordion
        End Function

        ''' <summary>
        ''' Adds an expanded group showing Inhalt. A resizable group gets the given content height;
        ''' the others are sized by their content.
        ''' </summary>
        Public Function AddGruppe(Text As String, Inhalt As System.Windows.Forms.Control, ImageEnum16 As NORNERIO.Standard.RessourcenFiles.eIcons16, Groessenveraenderbar As Boolean, Hoehe As Integer) As AccordionControlElement
            Dim oGruppe As New AccordionControlElement With {.Text = Text, .Style = ElementStyle.Group}
            ' Only positive icon values set an image; 0 leaves the group without one.
            If CInt(ImageEnum16) > 0 Then oGruppe.ImageOptions.Image = _Res.GetImage(ImageEnum16)
            Dim oContainer As New AccordionContentContainer With {.SizeMode = AccordionContentContainerSizeMode.Default}
            ' Without both conditions the container keeps its default height.
            If Groessenveraenderbar AndAlso Hoehe > 0 Then oContainer.Height = Hoehe
            Inhalt.Dock = System.Windows.Forms.DockStyle.Fill
            oContainer.Controls.Add(Inhalt)
            oGruppe.ContentContainer = oContainer
            ' Gespeichert ignores collapsed groups, so a new group starts in the state where its
            ' height changes can be stored.
            oGruppe.Expanded = True
            _Accordion.Elements.Add(oGruppe)
            Return oGruppe
        End Function

        Public Function AddCheckButton(oGruppe As AccordionControlElement, Text As String, MenuConstants As System.Guid, HelpContext As Integer,
                                       ImageChecked16 As NORNERIO.Standard.RessourcenFiles.eIcons16, ImageUnchecked16 As NORNERIO.Standard.RessourcenFiles.eIcons16,
                                       ImageEnum32 As NORNERIO.Standard.RessourcenFiles.eIcons32, AccessibleDescription As String, AccessibleName As String,
                                       ShortcutKeys As System.Windows.Forms.Keys, Visibility As DevExpress.Utils.ContextItemVisibility, Enabled As Boolean,
                                       ClickHandler As DevExpress.Utils.ContextItemClickEventHandler) As AccordionCheckContextButton
            ' The clsRibbonTag carries the menu ID and help context that the click handlers read
            ' back.
            Dim btn As New AccordionCheckContextButton With {.Id = MenuConstants, .Tag = New clsRibbonTag With {.ID = MenuConstants, .HelpContext = HelpContext}, .Caption = Text, .Visibility = Visibility, .Enabled = Enabled}
            ' "ItemNormal" is the image shown unchecked and "ItemChecked" the one shown checked.
            btn.ImageOptionsCollection("ItemNormal").Image = _Res.GetImage(ImageUnchecked16)
            btn.ImageOptionsCollection("ItemChecked").Image = _Res.GetImage(ImageChecked16)
            If ClickHandler IsNot Nothing Then AddHandler btn.Click, ClickHandler
            AddToolTip(btn, Text, HelpContext, ImageEnum32, AccessibleDescription, AccessibleName, ShortcutKeys)
            oGruppe.ContextButtons.Add(btn)
            Return btn
        End Function

        ''' <summary>
        ''' Heights of the registered groups, kept in the registry under AppTitle/RegistryName.
        ''' A resizable group gets its stored height (or the one under its old splitter key);
        ''' a height the user changes afterwards is stored and reported.
        ''' </summary>
        Public Class clsBereichshoehen
            Private ReadOnly _Helfer As clsAccordion
            Private ReadOnly _Geaendert As Action
            ''' <summary>
            ''' Item1 is the name used in the key "Hoehe_&lt;Name&gt;", Item2 the group, Item3
            ''' whether it is resizable, Item4 an older key that is read only when the new key has
            ''' no value.
            ''' </summary>
            Private ReadOnly _Bereiche As New List(Of Tuple(Of String, AccordionControlElement, Boolean, String))
            Private ReadOnly _Registry As New NORNERIO.Standard.BaseClasses.clsRegistry()
            ''' <summary>
            ''' True while Anwenden sets heights, so the SizeChanged handlers do not write back
            ''' heights that were just read.
            ''' </summary>
            Private _Anwendend As Boolean

            Public Property AppTitle As String = ""
            Public Property RegistryName As String = ""

            Public Sub New(Helfer As clsAccordion, Geaendert As Action)
                _Helfer = Helfer
                _Geaendert = Geaendert
            End Sub

            ''' <summary>
            ''' A missing group is ignored. Registering the same group again adds a second entry and
            ''' a second handler.
            ''' </summary>
            Public Sub Anmelden(Name As String, Gruppe As AccordionControlElement, Groessenveraenderbar As Boolean, AlterSchluessel As String)
                If Gruppe Is Nothing Then Return
                _Bereiche.Add(Tuple.Create(Name, Gruppe, Groessenveraenderbar, AlterSchluessel))
                ' Only resizable groups that have a content container react to size changes.
                If Groessenveraenderbar AndAlso Gruppe.ContentContainer IsNot Nothing Then
                    AddHandler Gruppe.ContentContainer.SizeChanged, Sub(sender, e) Gespeichert(Name, Gruppe)
                End If
            End Sub

            ''' <summary>Sets each resizable group to its stored height, at least MindestHoehe and one text line of Schrift.</summary>
            Public Sub Anwenden(Schrift As System.Drawing.Font, MindestHoehe As Integer)
                _Anwendend = True
                Try
                    For Each b In _Bereiche
                        If Not b.Item3 OrElse b.Item2.ContentContainer Is Nothing Then Continue For
                        ' An empty default marks a height that has never been stored.
                        Dim sWert As String = _Registry.Get34uFormSetting(AppTitle, RegistryName, "Hoehe_" & b.Item1, "")
                        If sWert = "" AndAlso b.Item4 <> "" Then sWert = _Registry.Get34uFormSetting(AppTitle, RegistryName, b.Item4, "")
                        Dim iHoehe As Integer
                        ' A missing or non-numeric value skips the group and leaves its current
                        ' height unchanged.
                        If Not Integer.TryParse(sWert, iHoehe) Then Continue For
                        ' With a stored 20, MindestHoehe 40 and a font height of 15 the group gets
                        ' 40; a stored 120 stays 120.
                        iHoehe = Math.Max(iHoehe, Math.Max(MindestHoehe, Schrift.Height))
                        b.Item2.ContentContainer.Height = iHoehe
                    Next
                Finally
                    ' Runs in Finally, so a failing registry read cannot leave saving switched off
                    ' for good.
                    _Anwendend = False
                End Try
            End Sub

            Private Sub Gespeichert(Name As String, Gruppe As AccordionControlElement)
                ' Nothing is stored while Anwenden runs, while AppTitle is empty, or while the
                ' group is collapsed.
                If _Anwendend OrElse AppTitle = "" OrElse Not Gruppe.Expanded Then Return
                _Registry.Save34uFormSetting(AppTitle, RegistryName, "Hoehe_" & Name, Gruppe.ContentContainer.Height.ToString())
                ' The callback is optional; Nothing only skips the notification.
                _Geaendert?.Invoke()
            End Sub
        End Class

    End Class

End Namespace
