' Stand-in for DevExpress XtraWizard, written from this repository's callers (part 010); not the vendor's code.
' A wizard control with a header (page title, description, image), the pages in the middle and
' Back/Next/Finish/Cancel/Help buttons below; the buttons move between the pages and raise the events.
Imports System.ComponentModel

Namespace DevExpress.XtraWizard

    ''' <summary>
    ''' Imitates a wizard control that shows one page at a time from its Pages collection, with a
    ''' header above and a row of command buttons below. Pages join through Pages or by being added
    ''' to Controls, and the first page to join becomes the selected one. Back, Next and the
    ''' SelectedPage properties all go through Wechseln, which raises SelectedPageChanging, where a
    ''' handler can cancel or redirect the change, then swaps which page is visible and raises
    ''' SelectedPageChanged. Most setters and page changes call LayoutChanged, which refills the
    ''' header and recomputes which buttons are shown and enabled. It then raises
    ''' CustomizeCommandButtons, and it does nothing while the constructor is still running.
    ''' </summary>
    Public Enum Direction
        Forward
        Backward
    End Enum

    ''' <summary>A page of a wizard; its Allow* flags switch the wizard's buttons.</summary>
    Partial Public Class BaseWizardPage
        Inherits Panel

        Private _AllowNext As Boolean = True
        Private _AllowBack As Boolean = True
        Private _AllowFinish As Boolean = True
        Private _AllowCancel As Boolean = True

        Public Sub New()
            Dock = DockStyle.Fill
        End Sub

        Friend ReadOnly Property Wizard As WizardControl
            Get
                Dim p = Parent
                While p IsNot Nothing AndAlso TypeOf p IsNot WizardControl
                    p = p.Parent
                End While
                Return TryCast(p, WizardControl)
            End Get
        End Property

        <Browsable(True)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                Wizard?.LayoutChanged()
            End Set
        End Property

        Public Property AllowNext As Boolean
            Get
                Return _AllowNext
            End Get
            Set(value As Boolean)
                _AllowNext = value
                Wizard?.LayoutChanged()
            End Set
        End Property

        Public Property AllowBack As Boolean
            Get
                Return _AllowBack
            End Get
            Set(value As Boolean)
                _AllowBack = value
                Wizard?.LayoutChanged()
            End Set
        End Property

        Public Property AllowFinish As Boolean
            Get
                Return _AllowFinish
            End Get
            Set(value As Boolean)
                _AllowFinish = value
                Wizard?.LayoutChanged()
            End Set
        End Property

        Public Property AllowCancel As Boolean
            Get
                Return _AllowCancel
            End Get
            Set(value As Boolean)
                _AllowCancel = value
                Wizard?.LayoutChanged()
            End Set
        End Property
    End Class

    Partial Public Class WizardPage
        Inherits BaseWizardPage

        Private _DescriptionText As String = ""
        Public Property DescriptionText As String
            Get
                Return _DescriptionText
            End Get
            Set(value As String)
                _DescriptionText = If(value, "")
                Wizard?.LayoutChanged()
            End Set
        End Property
    End Class

    Partial Public Class WizardPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseWizardPage)

        Private ReadOnly _Owner As WizardControl

        Friend Sub New(owner As WizardControl)
            _Owner = owner
        End Sub

        Public Sub AddRange(pages As BaseWizardPage())
            For Each p In pages
                If Not Contains(p) Then Add(p)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseWizardPage)
            MyBase.InsertItem(index, item)
            _Owner.SeiteAufnehmen(item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim p = Me(index)
            MyBase.RemoveItem(index)
            _Owner.SeiteEntfernt(p)
        End Sub
    End Class

    Public Delegate Sub WizardPageChangingEventHandler(sender As Object, e As WizardPageChangingEventArgs)
    Public Delegate Sub WizardPageChangedEventHandler(sender As Object, e As WizardPageChangedEventArgs)
    Public Delegate Sub WizardButtonClickEventHandler(sender As Object, e As WizardButtonClickEventArgs)
    Public Delegate Sub CustomizeCommandButtonsEventHandler(sender As Object, e As CustomizeCommandButtonsEventArgs)

    Public Class WizardPageChangedEventArgs
        Inherits EventArgs
        Public Sub New(prevPage As BaseWizardPage, page As BaseWizardPage, direction As Direction)
            Me.PrevPage = prevPage
            Me.Page = page
            Me.Direction = direction
        End Sub
        Public ReadOnly Property PrevPage As BaseWizardPage
        Public ReadOnly Property Page As BaseWizardPage
        Public ReadOnly Property Direction As Direction
    End Class

    ''' <summary>Before a page change: Page may be redirected, Cancel keeps the current page.</summary>
    Public Class WizardPageChangingEventArgs
        Inherits EventArgs
        Public Sub New(prevPage As BaseWizardPage, page As BaseWizardPage, direction As Direction)
            Me.PrevPage = prevPage
            Me.Page = page
            Me.Direction = direction
        End Sub
        Public ReadOnly Property PrevPage As BaseWizardPage
        Public Property Page As BaseWizardPage
        Public ReadOnly Property Direction As Direction
        Public Property Cancel As Boolean
    End Class

    Public Class WizardButtonClickEventArgs
        Inherits EventArgs
        Public Sub New(page As BaseWizardPage)
            Me.Page = page
        End Sub
        Public ReadOnly Property Page As BaseWizardPage
        Public Property Handled As Boolean
    End Class

    ''' <summary>One command button as the CustomizeCommandButtons handler sees it.</summary>
    Public Class WizardCommandButtonInfo
        Friend ReadOnly Knopf As Button
        Friend Sub New(knopf As Button)
            Me.Knopf = knopf
        End Sub
        Public Property Visible As Boolean
            Get
                Return Knopf.Visible
            End Get
            Set(value As Boolean)
                Knopf.Visible = value
            End Set
        End Property
        Public Property Enabled As Boolean
            Get
                Return Knopf.Enabled
            End Get
            Set(value As Boolean)
                Knopf.Enabled = value
            End Set
        End Property
        Public Property Text As String
            Get
                Return Knopf.Text
            End Get
            Set(value As String)
                Knopf.Text = value
            End Set
        End Property
    End Class

    Public Class CustomizeCommandButtonsEventArgs
        Inherits EventArgs
        Friend Sub New(w As WizardControl)
            HelpButton = New WizardCommandButtonInfo(w.KnopfHilfe)
            PrevButton = New WizardCommandButtonInfo(w.KnopfZurueck)
            NextButton = New WizardCommandButtonInfo(w.KnopfWeiter)
            FinishButton = New WizardCommandButtonInfo(w.KnopfFertig)
            CancelButton = New WizardCommandButtonInfo(w.KnopfAbbrechen)
            Page = w.SelectedPage
        End Sub
        Public ReadOnly Property Page As BaseWizardPage
        Public ReadOnly Property HelpButton As WizardCommandButtonInfo
        Public ReadOnly Property PrevButton As WizardCommandButtonInfo
        Public ReadOnly Property NextButton As WizardCommandButtonInfo
        Public ReadOnly Property FinishButton As WizardCommandButtonInfo
        Public ReadOnly Property CancelButton As WizardCommandButtonInfo
    End Class

    Partial Public Class WizardHeaderImageOptions
        Friend Owner As WizardControl
        Private _Image As Image
        Public Property Image As Image
            Get
                Return _Image
            End Get
            Set(value As Image)
                _Image = value
                Owner?.LayoutChanged()
            End Set
        End Property
    End Class

    ''' <summary>The wizard: pages with header and command buttons.</summary>
    Partial Public Class WizardControl
        Inherits UserControl

        Private ReadOnly _Kopf As New Panel With {.Dock = DockStyle.Top, .Height = 64, .BackColor = SystemColors.Window}
        Private ReadOnly _Titel As New Label With {.AutoSize = False, .Location = New Point(12, 8), .Height = 20, .Font = New Font(Control.DefaultFont, FontStyle.Bold)}
        Private ReadOnly _Beschreibung As New Label With {.AutoSize = False, .Location = New Point(24, 30), .Height = 30}
        Private ReadOnly _Kopfbild As New PictureBox With {.Dock = DockStyle.Right, .Width = 64, .SizeMode = PictureBoxSizeMode.CenterImage}
        Private ReadOnly _Seiten As New Panel With {.Dock = DockStyle.Fill}
        Private ReadOnly _Leiste As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft, .Padding = New Padding(6)}
        Friend ReadOnly KnopfHilfe As New Button With {.Text = "&Help", .Visible = False}
        Friend ReadOnly KnopfZurueck As New Button With {.Text = "< &Back"}
        Friend ReadOnly KnopfWeiter As New Button With {.Text = "&Next >"}
        Friend ReadOnly KnopfFertig As New Button With {.Text = "&Finish"}
        Friend ReadOnly KnopfAbbrechen As New Button With {.Text = "Cancel"}
        Private _Selected As BaseWizardPage
        Private _Aufbau As Boolean = True

        Public Event SelectedPageChanging As WizardPageChangingEventHandler
        Public Event SelectedPageChanged As WizardPageChangedEventHandler
        Public Event FinishClick As CancelEventHandler
        Public Event CancelClick As CancelEventHandler
        Public Event HelpClick As WizardButtonClickEventHandler
        Public Event CustomizeCommandButtons As CustomizeCommandButtonsEventHandler

        Public Sub New()
            Pages = New WizardPageCollection(Me)
            HeaderImageOptions.Owner = Me
            _Kopf.Controls.Add(_Kopfbild)
            _Kopf.Controls.Add(_Titel)
            _Kopf.Controls.Add(_Beschreibung)
            _Leiste.Controls.AddRange(New Control() {KnopfAbbrechen, KnopfFertig, KnopfWeiter, KnopfZurueck, KnopfHilfe})
            MyBase.Controls.Add(_Seiten)
            MyBase.Controls.Add(_Leiste)
            MyBase.Controls.Add(_Kopf)
            Dock = DockStyle.Fill
            AddHandler KnopfWeiter.Click, Sub() Blaettern(+1)
            AddHandler KnopfZurueck.Click, Sub() Blaettern(-1)
            AddHandler KnopfFertig.Click, Sub() PerformFinishClick()
            AddHandler KnopfAbbrechen.Click, Sub() PerformCancelClick()
            AddHandler KnopfHilfe.Click, Sub() RaiseEvent HelpClick(Me, New WizardButtonClickEventArgs(SelectedPage))
            _Aufbau = False
        End Sub

        Public ReadOnly Property Pages As WizardPageCollection
        Public ReadOnly Property HeaderImageOptions As New WizardHeaderImageOptions

        Private _ShowHeaderImage As Boolean = True
        Public Property ShowHeaderImage As Boolean
            Get
                Return _ShowHeaderImage
            End Get
            Set(value As Boolean)
                _ShowHeaderImage = value
                LayoutChanged()
            End Set
        End Property

        Public Property NextText As String
            Get
                Return KnopfWeiter.Text
            End Get
            Set(value As String)
                KnopfWeiter.Text = value
            End Set
        End Property
        Public Property PreviousText As String
            Get
                Return KnopfZurueck.Text
            End Get
            Set(value As String)
                KnopfZurueck.Text = value
            End Set
        End Property
        Public Property FinishText As String
            Get
                Return KnopfFertig.Text
            End Get
            Set(value As String)
                KnopfFertig.Text = value
            End Set
        End Property
        Public Property CancelText As String
            Get
                Return KnopfAbbrechen.Text
            End Get
            Set(value As String)
                KnopfAbbrechen.Text = value
            End Set
        End Property
        Public Property HelpText As String
            Get
                Return KnopfHilfe.Text
            End Get
            Set(value As String)
                KnopfHilfe.Text = value
            End Set
        End Property
        Private _HelpVisible As Boolean
        Public Property HelpVisible As Boolean
            Get
                Return _HelpVisible
            End Get
            Set(value As Boolean)
                _HelpVisible = value
                LayoutChanged()
            End Set
        End Property

        Public Shadows Function LogicalToDeviceUnits(value As Integer) As Integer
            Return CInt(Math.Round(value * DevExpress.XtraEditors.BildschirmDpi() / 96.0))
        End Function

        Public Property SelectedPage As BaseWizardPage
            Get
                Return _Selected
            End Get
            Set(value As BaseWizardPage)
                If value Is _Selected Then Return
                Dim richtung = If(Pages.IndexOf(value) >= Pages.IndexOf(_Selected), Direction.Forward, Direction.Backward)
                Wechseln(value, richtung)
            End Set
        End Property

        Public Property SelectedPageIndex As Integer
            Get
                Return Pages.IndexOf(_Selected)
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Pages.Count Then Return
                SelectedPage = Pages(value)
            End Set
        End Property

        Private Sub Wechseln(ziel As BaseWizardPage, richtung As Direction)
            Dim vorher = _Selected
            If vorher IsNot Nothing Then
                Dim e As New WizardPageChangingEventArgs(vorher, ziel, richtung)
                RaiseEvent SelectedPageChanging(Me, e)
                If e.Cancel OrElse e.Page Is Nothing Then Return
                ziel = e.Page
            End If
            If ziel Is _Selected Then Return
            _Selected = ziel
            For Each p In Pages
                p.Visible = p Is ziel
            Next
            LayoutChanged()
            RaiseEvent SelectedPageChanged(Me, New WizardPageChangedEventArgs(vorher, ziel, richtung))
        End Sub

        Private Sub Blaettern(schritt As Integer)
            Dim i = SelectedPageIndex + schritt
            If i < 0 OrElse i >= Pages.Count Then Return
            Wechseln(Pages(i), If(schritt > 0, Direction.Forward, Direction.Backward))
        End Sub

        ''' <summary>A click on Next (moves forward when the page allows it).</summary>
        Public Sub PerformNextClick()
            If KnopfWeiter.Enabled Then Blaettern(+1)
        End Sub

        ''' <summary>A click on Back (moves back when the page allows it).</summary>
        Public Sub PerformPrevClick()
            If KnopfZurueck.Enabled Then Blaettern(-1)
        End Sub

        ''' <summary>A click on Finish; returns False when a handler cancelled it.</summary>
        Public Function PerformFinishClick() As Boolean
            Dim e As New CancelEventArgs(False)
            RaiseEvent FinishClick(Me, e)
            Return Not e.Cancel
        End Function

        ''' <summary>A click on Cancel; returns False when a handler cancelled it.</summary>
        Public Function PerformCancelClick() As Boolean
            Dim e As New CancelEventArgs(False)
            RaiseEvent CancelClick(Me, e)
            Return Not e.Cancel
        End Function

        Friend Sub SeiteAufnehmen(p As BaseWizardPage)
            If p.Parent IsNot _Seiten Then _Seiten.Controls.Add(p)
            p.Visible = False
            If _Selected Is Nothing Then
                _Selected = p
                p.Visible = True
            End If
            LayoutChanged()
        End Sub

        Friend Sub SeiteEntfernt(p As BaseWizardPage)
            _Seiten.Controls.Remove(p)
            If p Is _Selected Then
                _Selected = Nothing
                If Pages.Count > 0 Then SeiteAufnehmen(Pages(0))
            End If
            LayoutChanged()
        End Sub

        ''' <summary>A page added to Controls (as the designer does) joins the pages.</summary>
        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim p = TryCast(e.Control, BaseWizardPage)
            If p Is Nothing Then Return
            If Pages.Contains(p) Then
                _Seiten.Controls.Add(p)
            Else
                Pages.Add(p)
            End If
        End Sub

        ''' <summary>Brings header and buttons up to date and lets CustomizeCommandButtons adjust them.</summary>
        Public Sub LayoutChanged()
            If _Aufbau OrElse IsDisposed Then Return
            Dim p = _Selected
            _Titel.Text = If(p Is Nothing, "", p.Text)
            Dim wp = TryCast(p, WizardPage)
            _Beschreibung.Text = If(wp Is Nothing, "", wp.DescriptionText)
            _Titel.Width = Math.Max(10, _Kopf.Width - 90)
            _Beschreibung.Width = Math.Max(10, _Kopf.Width - 100)
            _Kopfbild.Image = HeaderImageOptions.Image
            _Kopfbild.Visible = _ShowHeaderImage AndAlso HeaderImageOptions.Image IsNot Nothing
            Dim i = SelectedPageIndex
            Dim letzte = i >= 0 AndAlso i = Pages.Count - 1
            KnopfHilfe.Visible = _HelpVisible
            KnopfZurueck.Visible = True
            KnopfAbbrechen.Visible = True
            KnopfWeiter.Visible = Not letzte
            KnopfFertig.Visible = letzte
            KnopfZurueck.Enabled = p IsNot Nothing AndAlso p.AllowBack AndAlso i > 0
            KnopfWeiter.Enabled = p IsNot Nothing AndAlso p.AllowNext AndAlso Not letzte
            KnopfFertig.Enabled = p IsNot Nothing AndAlso p.AllowFinish
            KnopfAbbrechen.Enabled = p Is Nothing OrElse p.AllowCancel
            RaiseEvent CustomizeCommandButtons(Me, New CustomizeCommandButtonsEventArgs(Me))
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            LayoutChanged()
        End Sub
    End Class

End Namespace
