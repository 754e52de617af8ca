' Extends the DevExpress wizard control with German button captions, a visibility switch for each
' button, and an optional map from each page to its successor that overrides index-based
' navigation. When the base control announces a page change, the changing handler first raises the
' cancellable BeforeNext or BeforeBack. If a map exists, it then redirects forward moves to the
' mapped successor and pushes the page being left onto a history stack, while backward moves pop
' that stack. After each change the Finish and Back flags are recomputed, focus moves into the
' page and AfterPageSelect fires. Changes that affect the buttons call SchaltflaechenNachziehen to
' request a new layout, and the CustomizeCommandButtons handler decides visibility from the stored
' flags and from SchlussSeite.
Imports DevExpress.XtraWizard
Imports System.ComponentModel

Namespace DevEx
    Public Class WizardEx
        Inherits WizardControl

        ''' <summary>
        ''' German captions. The ampersand marks the following letter as the keyboard mnemonic.
        ''' </summary>
        Private Const cTextWeiter As String = "&Weiter"
        Private Const cTextZurueck As String = "&Zurück"
        Private Const cTextFertig As String = "&Fertigstellen"
        Private Const cTextAbbrechen As String = "&Abbrechen"
        ''' <summary>
        ''' Side length, in logical pixels, of the square header image built by KopfsymbolSetzen,
        ''' which converts it to device pixels.
        ''' </summary>
        Private Const cKopfbildkante As Integer = 61

        ''' <summary>
        ''' Starts with every button visible except Help, with no page map and no history, and with
        ''' Finish computed automatically. The captions are then written into the base properties.
        ''' </summary>
        Public Sub New()
            _HilfeSichtbar = False
            _WeiterSichtbar = True
            _ZurueckSichtbar = True
            _AbbrechenSichtbar = True
            _FertigSichtbar = True
            _Folgeseiten = New Dictionary(Of BaseWizardPage, BaseWizardPage)
            _Verlauf = New Stack(Of BaseWizardPage)
            _Startseite = Nothing
            _ZeigtSeiteVonHand = False
            _MeldetSeitenwechsel = False
            _FertigSelbstSteuern = False

            NextText = cTextWeiter
            PreviousText = cTextZurueck
            FinishText = cTextFertig
            CancelText = cTextAbbrechen
            HelpText = cTextHilfe
        End Sub

        ''' <summary>
        ''' German-named alias that reads and writes the base FinishText directly.
        ''' </summary>
        Public Property FertigText As String
            Get
                Return MyBase.FinishText
            End Get
            Set(ByVal value As String)
                MyBase.FinishText = value
            End Set
        End Property

        Private Const cTextHilfe As String = "&Hilfe"
        Private _HilfeSichtbar As Boolean

        Public Property HilfeSichtbar As Boolean
            Get
                Return _HilfeSichtbar
            End Get
            Set(ByVal value As Boolean)
                ' An unchanged value returns early, so no layout is requested. Help visibility is
                ' also passed to the base HelpVisible, whereas the other buttons depend only on
                ' CustomizeCommandButtons.
                If _HilfeSichtbar = value Then Exit Property
                _HilfeSichtbar = value
                MyBase.HelpVisible = value
                SchaltflaechenNachziehen()
            End Set
        End Property

        Private _WeiterSichtbar As Boolean

        Public Property WeiterSichtbar As Boolean
            Get
                Return _WeiterSichtbar
            End Get
            Set(ByVal value As Boolean)
                ' Takes effect when CustomizeCommandButtons next runs. On a closing page Next
                ' stays hidden regardless of this flag.
                If _WeiterSichtbar = value Then Exit Property
                _WeiterSichtbar = value
                SchaltflaechenNachziehen()
            End Set
        End Property

        Private _ZurueckSichtbar As Boolean

        Public Property ZurueckSichtbar As Boolean
            Get
                Return _ZurueckSichtbar
            End Get
            Set(ByVal value As Boolean)
                If _ZurueckSichtbar = value Then Exit Property
                _ZurueckSichtbar = value
                SchaltflaechenNachziehen()
            End Set
        End Property

        Private _AbbrechenSichtbar As Boolean

        Public Property AbbrechenSichtbar As Boolean
            Get
                Return _AbbrechenSichtbar
            End Get
            Set(ByVal value As Boolean)
                If _AbbrechenSichtbar = value Then Exit Property
                _AbbrechenSichtbar = value
                SchaltflaechenNachziehen()
            End Set
        End Property

        Private _FertigSichtbar As Boolean

        Public Property FertigSichtbar As Boolean
            Get
                Return _FertigSichtbar
            End Get
            Set(ByVal value As Boolean)
                If _FertigSichtbar = value Then Exit Property
                _FertigSichtbar = value
                SchaltflaechenNachziehen()
            End Set
        End Property

        ''' <summary>
        ''' Forwards to AllowNext of the current page. With no selected page the getter reports True
        ''' and the setter does nothing.
        ''' </summary>
        Public Property WeiterErlaubt As Boolean
            Get
                If Me.SelectedPage Is Nothing Then Return True
                Return Me.SelectedPage.AllowNext
            End Get
            Set(ByVal value As Boolean)
                If Me.SelectedPage Is Nothing Then Exit Property
                Me.SelectedPage.AllowNext = value
                SchaltflaechenNachziehen()
            End Set
        End Property

        ''' <summary>
        ''' The value can be overwritten later: ZurueckkennzeichenNachziehen clears AllowBack on the
        ''' start page and sets it back to True once that page is left.
        ''' </summary>
        Public Property ZurueckErlaubt As Boolean
            Get
                If Me.SelectedPage Is Nothing Then Return True
                Return Me.SelectedPage.AllowBack
            End Get
            Set(ByVal value As Boolean)
                If Me.SelectedPage Is Nothing Then Exit Property
                Me.SelectedPage.AllowBack = value
            End Set
        End Property

        ''' <summary>
        ''' Setting this sets FertigSelbstSteuern to True. From then on
        ''' AbschlusskennzeichenNachziehen stops recomputing AllowFinish until that flag is turned
        ''' off again.
        ''' </summary>
        Public Property FertigErlaubt As Boolean
            Get
                If Me.SelectedPage Is Nothing Then Return True
                Return Me.SelectedPage.AllowFinish
            End Get
            Set(ByVal value As Boolean)
                If Me.SelectedPage Is Nothing Then Exit Property
                _FertigSelbstSteuern = True
                Me.SelectedPage.AllowFinish = value
                SchaltflaechenNachziehen()
            End Set
        End Property

        ''' <summary>
        ''' Appends the page at the end of Pages, so without a map it becomes the new last, closing
        ''' page. The description defaults to empty.
        ''' </summary>
        Public Function SeiteHinzufuegen(ByVal Ueberschrift As String, Optional ByVal Beschreibung As String = "") As WizardPage
            Dim Seite = New WizardPage

            Seite.Text = Ueberschrift
            Seite.DescriptionText = Beschreibung
            Me.Pages.Add(Seite)

            Return Seite
        End Function

        ''' <summary>
        ''' Clamped to the last index. With 3 pages, index 2 stays 2 instead of going out of range.
        ''' </summary>
        Public Sub Weiter()
            SelectedPageIndex = Math.Min(SelectedPageIndex + 1, Pages.Count - 1)
        End Sub

        ''' <summary>
        ''' Clamped at 0, so on the first page this selects the first page again.
        ''' </summary>
        Public Sub Zurueck()
            SelectedPageIndex = Math.Max(SelectedPageIndex - 1, 0)
        End Sub

        ''' <summary>
        ''' Once the control is disposed, property changes request no layout.
        ''' </summary>
        Private Sub SchaltflaechenNachziehen()
            If Me.IsDisposed Then Exit Sub
            Me.LayoutChanged()
        End Sub

        ''' <summary>
        ''' Decides whether the current page is a closing page, which shows Finish instead of Next.
        ''' A page that appears in the map as key or value is closing when it has no successor: with
        ''' A→B, B is closing and A is not. Any other page is closing only if it is last by index. A
        ''' page that is not closing by either rule still counts as closing in self-controlled mode
        ''' when it allows Finish but not Next.
        ''' </summary>
        Private Function SchlussSeite() As Boolean
            If SelectedPage Is Nothing Then Return False
            Dim Schluss As Boolean
            If _Folgeseiten.Count > 0 AndAlso GehoertZurFolge(SelectedPage) Then
                Schluss = Not _Folgeseiten.ContainsKey(SelectedPage)
            Else
                Schluss = Pages.Count > 0 AndAlso SelectedPageIndex = Pages.Count - 1
            End If
            If Schluss Then Return True
            If Not _FertigSelbstSteuern Then Return False
            Return SelectedPage.AllowFinish AndAlso Not SelectedPage.AllowNext
        End Function

        ''' <summary>
        ''' In automatic mode the AllowFinish of the current page is made to match SchlussSeite. In
        ''' self-controlled mode the AllowFinish set by the caller is left untouched.
        ''' </summary>
        Private Sub AbschlusskennzeichenNachziehen()
            If _FertigSelbstSteuern Then Exit Sub
            If SelectedPage Is Nothing Then Exit Sub
            SelectedPage.AllowFinish = SchlussSeite()
        End Sub

        Private _FertigSelbstSteuern As Boolean

        ''' <summary>
        ''' Switching back to False does not recompute AllowFinish at once. That happens on the next
        ''' page change.
        ''' </summary>
        Public Property FertigSelbstSteuern As Boolean
            Get
                Return _FertigSelbstSteuern
            End Get
            Set(ByVal value As Boolean)
                If _FertigSelbstSteuern = value Then Exit Property
                _FertigSelbstSteuern = value
                SchaltflaechenNachziehen()
            End Set
        End Property

        ''' <summary>
        ''' Maps a page to the page that Next leads to. While the map is empty, navigation follows
        ''' the order of Pages. Once it has entries, forward moves from pages in the chain follow
        ''' the map.
        ''' </summary>
        Private ReadOnly _Folgeseiten As Dictionary(Of BaseWizardPage, BaseWizardPage)

        ''' <summary>
        ''' Nothing as successor removes the entry, and Nothing as the page is ignored. The map is
        ''' written in either case, but a layout is requested only when the successor changed by
        ''' reference.
        ''' </summary>
        Public Sub FolgeseiteSetzen(ByVal Seite As BaseWizardPage, ByVal Folgeseite As BaseWizardPage)
            Dim AlteFolge As BaseWizardPage = Nothing
            If Seite Is Nothing Then Exit Sub
            _Folgeseiten.TryGetValue(Seite, AlteFolge)
            If Folgeseite Is Nothing Then
                _Folgeseiten.Remove(Seite)
            Else
                _Folgeseiten(Seite) = Folgeseite
            End If
            If AlteFolge Is Folgeseite Then Exit Sub

            SchaltflaechenNachziehen()
            Return
        End Sub

        ''' <summary>
        ''' Returns Nothing both for an unmapped page and for a Nothing argument.
        ''' </summary>
        Public Function Folgeseite(ByVal Seite As BaseWizardPage) As BaseWizardPage
            Dim Ergebnis As BaseWizardPage = Nothing
            If Seite Is Nothing Then Return Nothing
            If Not _Folgeseiten.TryGetValue(Seite, Ergebnis) Then Return Nothing
            Return Ergebnis
        End Function

        ''' <summary>
        ''' A page belongs to the chain if it has a successor (a key) or is one (a value).
        ''' ContainsValue scans the whole map.
        ''' </summary>
        Private Function GehoertZurFolge(ByVal Seite As BaseWizardPage) As Boolean
            If Seite Is Nothing Then Return False
            If _Folgeseiten.ContainsKey(Seite) Then Return True
            Return _Folgeseiten.ContainsValue(Seite)
        End Function

        ''' <summary>
        ''' The history is cleared too, so later Back moves are no longer redirected. A layout is
        ''' requested only if the map had entries.
        ''' </summary>
        Public Sub SeitenfolgeLeeren()
            Dim Nachziehen = _Folgeseiten.Count > 0
            _Folgeseiten.Clear()
            _Verlauf.Clear()

            If Nachziehen Then SchaltflaechenNachziehen()
        End Sub

        ''' <summary>
        ''' Pages left by forward moves, newest on top. Back pops this stack to retrace a redirected
        ''' path.
        ''' </summary>
        Private ReadOnly _Verlauf As Stack(Of BaseWizardPage)
        ''' <summary>
        ''' Page passed to SeiteZeigen. Back is disabled there while the history is empty.
        ''' </summary>
        Private _Startseite As BaseWizardPage
        ''' <summary>
        ''' True while SeiteZeigen changes the page, so the changing handler neither raises events
        ''' nor redirects.
        ''' </summary>
        Private _ZeigtSeiteVonHand As Boolean
        ''' <summary>
        ''' Page whose AllowBack this class switched off, remembered so it can be switched back on.
        ''' </summary>
        Private _ZurueckGesperrt As BaseWizardPage
        Private _Kopfbild As Bitmap

        ''' <summary>
        ''' Jumps straight to a page and makes it the new start page. Finally resets the flag even
        ''' if selecting throws. The Back flags are updated only after the start page and history
        ''' are set, so the start page loses its Back button.
        ''' </summary>
        Public Sub SeiteZeigen(ByVal Seite As BaseWizardPage)
            If Seite Is Nothing Then Exit Sub
            _ZeigtSeiteVonHand = True
            Try
                SelectedPage = Seite
                _Verlauf.Clear()
                _Startseite = Seite
            Finally
                _ZeigtSeiteVonHand = False
            End Try
            ZurueckkennzeichenNachziehen()
        End Sub

        Public Sub KopfsymbolSetzen(ByVal Symbol As Image)
            ' Nothing removes the header image and disposes the bitmap this class had created.
            If Symbol Is Nothing Then
                Me.HeaderImageOptions.Image = Nothing
                Me.ShowHeaderImage = False
                If _Kopfbild IsNot Nothing Then _Kopfbild.Dispose()
                _Kopfbild = Nothing
                Exit Sub
            End If
            ' Converted to device pixels so the image scales with DPI. At 200% scaling, 61 becomes
            ' 122.
            Dim CD = LogicalToDeviceUnits(cKopfbildkante)
            Dim SDB As Bitmap = New Bitmap(CD, CD)
            ' Matching the source resolution keeps GDI+ from resizing the symbol by a resolution
            ' ratio when it is drawn at its own size.
            SDB.SetResolution(Symbol.HorizontalResolution, Symbol.VerticalResolution)
            Using g = Drawing.Graphics.FromImage(SDB)
                g.Clear(Color.Transparent)
                ' Symbols that fit are centred at their own size. SourceCopy copies their alpha
                ' unchanged instead of blending it onto the cleared background.
                If Symbol.Width <= CD AndAlso Symbol.Height <= CD Then
                    g.CompositingMode = Drawing2D.CompositingMode.SourceCopy
                    g.DrawImageUnscaled(Symbol, (CD - Symbol.Width) \ 2, (CD - Symbol.Height) \ 2)
                Else
                    ' Larger symbols shrink by the smaller ratio, so both sides fit and the aspect
                    ' ratio holds. For example, 200×100 into 61 gives a scale of 0.305 and is
                    ' drawn at 61×30, because CInt rounds 30.5 to the even number. It is then
                    ' offset 15 from the top.
                    Dim Skala As Double = Math.Min(CD / Symbol.Width, CD / Symbol.Height)
                    Dim AnzBreite = CInt(Symbol.Width * Skala)
                    Dim AnzHoehe = CInt(Symbol.Height * Skala)
                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                    g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
                    g.DrawImage(Symbol, (CD - AnzBreite) \ 2, (CD - AnzHoehe) \ 2, AnzBreite, AnzHoehe)
                End If
            End Using
            ' The old bitmap is disposed only after the new one is assigned, so the control never
            ' holds a disposed image.
            Dim AltesBild = _Kopfbild
            Me.HeaderImageOptions.Image = SDB
            _Kopfbild = SDB
            Me.ShowHeaderImage = True
            If AltesBild IsNot Nothing Then AltesBild.Dispose()
        End Sub

        ''' <summary>
        ''' True while BeforeNext or BeforeBack handlers run.
        ''' </summary>
        Private _MeldetSeitenwechsel As Boolean

        Private Sub WizardEx_SelectedPageChanging(sender As Object, e As WizardPageChangingEventArgs) Handles MyBase.SelectedPageChanging
            If _ZeigtSeiteVonHand Then Exit Sub
            ' A page change triggered from inside a handler raises no events again and is not
            ' redirected. Forward moves are only recorded so that Back can return.
            If _MeldetSeitenwechsel Then
                If e.Direction = DevExpress.XtraWizard.Direction.Forward Then
                    _Verlauf.Push(e.PrevPage)
                End If
                Exit Sub
            End If
            Dim Abbruchabsicht = New CancelEventArgs(False)
            ' Set before raising so nested changes are recognised. Reset in Finally so an
            ' exception in a handler does not leave it set.
            _MeldetSeitenwechsel = True
            Try
                If e.Direction = DevExpress.XtraWizard.Direction.Forward Then
                    RaiseEvent BeforeNext(Me, Abbruchabsicht)
                Else
                    RaiseEvent BeforeBack(Me, Abbruchabsicht)
                End If
            Finally
                _MeldetSeitenwechsel = False
            End Try
            If Abbruchabsicht.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
            ' Without a page map the base control's target stands and no history is kept.
            If _Folgeseiten.Count = 0 Then Exit Sub
            If e.Direction = DevExpress.XtraWizard.Direction.Forward Then
                Dim NachFolgeSeite As BaseWizardPage = Nothing
                ' A page that is only a successor target has no entry of its own, so Next from it
                ' is cancelled. With A→B, Next on B does nothing. Pages outside the chain move on
                ' by index.
                If Not _Folgeseiten.ContainsKey(e.PrevPage) Then
                    If GehoertZurFolge(e.PrevPage) Then e.Cancel = True
                Else
                    ' Pushed before redirecting so that a later Back returns here.
                    _Verlauf.Push(e.PrevPage)
                    If _Folgeseiten.TryGetValue(e.PrevPage, NachFolgeSeite) Then
                        e.Page = NachFolgeSeite
                    End If
                End If
            Else
                ' Back retraces the recorded path. With an empty history the base control's target
                ' is kept.
                If _Verlauf.Count > 0 Then
                    e.Page = _Verlauf.Pop
                End If
            End If
        End Sub

        Public Delegate Sub AfterPageSelectEventHandler(sender As Object, e As EventArgs)
        Public Event AfterPageSelect As AfterPageSelectEventHandler

        Private Sub WizardEx_SelectedPageChanged(sender As Object, e As WizardPageChangedEventArgs) Handles MyBase.SelectedPageChanged
            ' The flags are updated before AfterPageSelect fires, so its handlers see the
            ' AllowFinish and AllowBack values of the new page and can still override them.
            AbschlusskennzeichenNachziehen()
            ZurueckkennzeichenNachziehen()
            FokusAufSeiteSetzen()
            RaiseEvent AfterPageSelect(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Moves focus only when the form is visible and focus is not already inside the page. The
        ''' first tab-stop control of the page is tried first, then the form's AcceptButton.
        ''' </summary>
        Private Sub FokusAufSeiteSetzen()
            If Me.SelectedPage Is Nothing Then Exit Sub
            If Me.SelectedPage.ContainsFocus Then Exit Sub
            Dim Elternform = Me.FindForm
            If Elternform Is Nothing Then Exit Sub
            If Not Elternform.Visible Then Exit Sub
            If Me.SelectedPage.SelectNextControl(Nothing, True, True, True, False) Then Exit Sub
            Dim AktivKnopf = TryCast(Elternform.AcceptButton, Control)
            If AktivKnopf IsNot Nothing AndAlso AktivKnopf.CanFocus Then
                AktivKnopf.Focus()
            End If
        End Sub

        ''' <summary>
        ''' First re-enables Back on a locked page once it is no longer the start page or history
        ''' exists. Then it locks Back on the start page while history is empty, but only if Back
        ''' was allowed, so a page the caller disabled is never re-enabled here.
        ''' </summary>
        Private Sub ZurueckkennzeichenNachziehen()
            If _ZurueckGesperrt IsNot Nothing AndAlso (_ZurueckGesperrt IsNot _Startseite OrElse _Verlauf.Count > 0) Then
                _ZurueckGesperrt.AllowBack = True
                _ZurueckGesperrt = Nothing
                SchaltflaechenNachziehen()
            End If
            If _Startseite Is Nothing Then Exit Sub
            If Me.SelectedPage Is Nothing Then Exit Sub
            If Me.SelectedPage IsNot _Startseite Then Exit Sub
            If _Verlauf.Count > 0 Then Exit Sub
            If Not Me.SelectedPage.AllowBack Then Exit Sub

            Me.SelectedPage.AllowBack = False
            _ZurueckGesperrt = Me.SelectedPage
            SchaltflaechenNachziehen()
        End Sub

        ''' <summary>
        ''' BeforeFinish can cancel the click. After Finish, the base click is cancelled unless a
        ''' Finish handler set the DialogResult of the form.
        ''' </summary>
        Private Sub WizardEx_FinishClick(sender As Object, e As CancelEventArgs) Handles MyBase.FinishClick
            Dim Abbruchabsicht = New CancelEventArgs(False)
            RaiseEvent BeforeFinish(Me, Abbruchabsicht)
            If Abbruchabsicht.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
            RaiseEvent Finish(Me, EventArgs.Empty)
            Dim Elternform = Me.FindForm
            If Elternform Is Nothing Then Exit Sub
            If Elternform.IsDisposed Then Exit Sub

            If Elternform.DialogResult = Windows.Forms.DialogResult.None Then
                e.Cancel = True
            End If
        End Sub

        ''' <summary>
        ''' Cancel is raised first. A live, visible parent form then gets DialogResult.Cancel, which
        ''' closes a modal dialog.
        ''' </summary>
        Private Sub WizardEx_CancelClick(sender As Object, e As CancelEventArgs) Handles MyBase.CancelClick
            RaiseEvent Cancel(Me, EventArgs.Empty)
            Dim Elternform = Me.FindForm
            If Elternform Is Nothing Then Exit Sub
            If Elternform.IsDisposed Then Exit Sub
            If Not Elternform.Visible Then Exit Sub

            Elternform.DialogResult = Windows.Forms.DialogResult.Cancel
        End Sub

        Private Sub WizardEx_HelpClick(sender As Object, e As WizardButtonClickEventArgs) Handles MyBase.HelpClick
            RaiseEvent Help(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Runs when the base control arranges its buttons. A closing page hides Next and shows
        ''' Finish if FertigSichtbar is set, and any other page does the reverse.
        ''' </summary>
        Private Sub WizardEx_CustomizeCommandButtons(sender As Object, e As CustomizeCommandButtonsEventArgs) Handles MyBase.CustomizeCommandButtons
            e.HelpButton.Visible = _HilfeSichtbar
            e.PrevButton.Visible = _ZurueckSichtbar
            e.CancelButton.Visible = _AbbrechenSichtbar
            If SchlussSeite() Then
                e.NextButton.Visible = False
                e.FinishButton.Visible = _FertigSichtbar
            Else
                e.NextButton.Visible = _WeiterSichtbar
                e.FinishButton.Visible = False
            End If
        End Sub
        Public Delegate Sub BeforeBackEventHandler(sender As Object, e As CancelEventArgs)
        Public Delegate Sub BeforeFinishEventHandler(sender As Object, e As CancelEventArgs)
        Public Delegate Sub BeforeNextEventHandler(sender As Object, e As CancelEventArgs)
        Public Delegate Sub CancelEventHandler(sender As Object, e As EventArgs)
        Public Delegate Sub FinishEventHandler(sender As Object, e As EventArgs)
        Public Delegate Sub HelpEventHandler(sender As Object, e As EventArgs)
        ''' <summary>
        ''' BeforeNext, BeforeBack and BeforeFinish handlers can set Cancel to stop the move or the
        ''' finish.
        ''' </summary>
        Public Event BeforeNext As BeforeNextEventHandler
        Public Event BeforeBack As BeforeBackEventHandler
        Public Event BeforeFinish As BeforeFinishEventHandler
        Public Event Finish As FinishEventHandler
        Public Event Cancel As CancelEventHandler
        Public Event Help As HelpEventHandler
    End Class
End Namespace
