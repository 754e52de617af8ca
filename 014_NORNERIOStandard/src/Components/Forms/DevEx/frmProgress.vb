' A progress dialog with a step bar, an optional overall (master) bar, marquee variants of both, a
' percentage label, an info line and an optional log grid that can be saved as a text file.
' Callers set the range and step, then advance with Value or PerformStep and PerformStepMaster;
' the display routines repaint, pump messages through Application.DoEvents and raise Progress. The
' step bar is throttled to one repaint per 50 milliseconds until it reaches its maximum. While
' HasFinished is False, the Cancel button and closing the window set IsCancelClicked and raise
' CancelClicked, but the form stays open. Layout flags go through RefreshDesign and ApplyHoehe,
' which fit the form height to the layout once a window handle exists.
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout.Utils

Namespace Components.Forms.DevEx
    <Obsolete("Fortschritt über NORNERIO.Standard.BaseClasses.ProgressService.Start melden, Warte-Momente über ProgressService.Wait. Diese Klasse öffnet eine eigene Anzeige und gehört nur noch in eine IProgressSink-Umsetzung.")>
    Partial Public Class frmProgress

#Region " Declarations "

        'Delegaten für die Events
        Public Event CancelClicked()
        ''' <summary>
        ''' Raised from DisplayProzent when there is no master bar, and from DisplayProzentMaster
        ''' when there is one, so only one bar drives this event; the master value is first rounded
        ''' to an Integer.
        ''' </summary>
        Public Event Progress(value As Single)

        'ENUMS für den Log-Nachrichten-Type
        Public Enum LogType
            ''' <summary>
            ''' AddLogText picks the icon and the padded label from this value; any other number
            ''' leaves Img and Type empty in the row.
            ''' </summary>
            eInfo = 1
            eError = 2
            eWarning = 3
        End Enum

        ''' <summary>
        ''' Set by the Cancel button and by a refused close; nothing in the form clears it again,
        ''' only the IsCancelClicked setter.
        ''' </summary>
        Private _CancelClicked As Boolean = False                 'Abbruch geklickt ?
        Private _HasFinished As Boolean = False                   'Vorgang abgeschlossen ?
        Private _IsWithLogs As Boolean = False                    'Statistik anzeigen ?
        Private _IsWithMaster As Boolean = False                  'Mit Gesamt Statusanzeige ?
        ''' <summary>
        ''' Last percentage that DisplayProzent passed on through Progress; _CountStep is reset
        ''' there on each repaint.
        ''' </summary>
        Private _LastPercent As Double = 0
        ''' <summary>
        ''' -1 marks "no master update yet": DisplayProzentMaster then pumps messages at once, and
        ''' any real percentage, 0 included, counts as a rise.
        ''' </summary>
        Private _LastPercentMaster As Double = -1
        Private _CountStep As Integer = 0
        ''' <summary>
        ''' Counts master updates; once it passes 100 it forces a message pump and starts again from
        ''' 0.
        ''' </summary>
        Private _CountStepMaster As Integer = -1
        ' Wann die Anzeige zuletzt Application.DoEvents aufgerufen hat. Einige Vorgänge
        ' schreiten sehr schnell voran; würde die Anzeige bei jedem Schritt die Nachrichten
        ' verarbeiten, bliebe Arbeit liegen. Vor dem Ende des Vorgangs geschieht das daher
        ' höchstens alle DoEventsAbstandMs Millisekunden.
        Private ReadOnly _SeitDoEvents As Stopwatch = Stopwatch.StartNew()
        ''' <summary>
        ''' With steps arriving every millisecond, roughly one call in fifty gets through to the
        ''' repaint and DoEvents.
        ''' </summary>
        Private Const DoEventsAbstandMs As Long = 50

        Private _IsShowPercent As Boolean = True                  'Prozentwert ausgeben ?
        Private _IsDoEvents As Boolean = False                    'Messages Verarbeiten ?
        Private _IsShowMarquee As Boolean = False                 'Marquee-Fortschritt statt der prozentualen Anzeige?
        Private _IsShowMarqueeMaster As Boolean = False           'dito für den Gesamtfortschritt
        ''' <summary>
        ''' Columns are created in InitLogs and the table is bound to gridLogs; HasLogs and the save
        ''' routine read it.
        ''' </summary>
        Private ReadOnly _Logs As New DataTable("Logs")             'beinhaltet die Ereignisse
        ''' <summary>
        ''' The footer button text also carries state: FormFooter_CancelButtonClick compares it with
        ''' TextSchliessen to choose between closing and cancelling, so both texts must stay
        ''' distinct.
        ''' </summary>
        Private Const TextAbbrechen As String = "&Abbrechen"
        Private Const TextSchliessen As String = "S&chließen"

#End Region

#Region " Properties "

        ''' <summary>
        ''' Has an effect only together with IsWithMaster; RefreshDesign then shows the marquee item
        ''' instead of the master bar.
        ''' </summary>
        Public Property IsShowMarqueeMaster As Boolean
            Get
                Return _IsShowMarqueeMaster
            End Get
            Set(value As Boolean)
                If _IsShowMarqueeMaster = value Then Return
                _IsShowMarqueeMaster = value
                RefreshDesign()
            End Set
        End Property

        Public Property IsShowMarquee As Boolean
            Get
                Return _IsShowMarquee
            End Get
            Set(value As Boolean)
                If _IsShowMarquee = value Then Return
                _IsShowMarquee = value
                RefreshDesign()
            End Set
        End Property

        ''' <summary>
        ''' Turning it off also clears the label text; DisplayProzent further hides the percentage
        ''' whenever MaxValue is not above MinValue.
        ''' </summary>
        Public Property IsShowPercent As Boolean
            Get
                Return _IsShowPercent
            End Get
            Set(value As Boolean)
                If _IsShowPercent = value Then Return
                _IsShowPercent = value
                If Not _IsShowPercent Then lblProzent.Text = ""
                SetItemVisible(itemProzent, _IsShowPercent)
            End Set
        End Property

        ReadOnly Property HasLogs As Boolean
            Get
                If _Logs.Rows.Count > 0 Then Return True
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Also governs closing: while unfinished and disabled, FormClosing refuses the close
        ''' without raising CancelClicked.
        ''' </summary>
        Property AllowCancel As Boolean
            Get
                Return FormFooter.CancelButtonEnabled
            End Get
            Set(value As Boolean)
                If FormFooter.CancelButtonEnabled = value Then Return
                FormFooter.CancelButtonEnabled = value
            End Set
        End Property

        ''' <summary>
        ''' Meant to be polled by the running work; the setter lets the caller reset it for a new
        ''' run.
        ''' </summary>
        Property IsCancelClicked As Boolean
            Get
                Return _CancelClicked
            End Get
            Set(value As Boolean)
                _CancelClicked = value
            End Set
        End Property

        Property IsWithMaster As Boolean
            Get
                Return _IsWithMaster
            End Get
            Set(value As Boolean)
                If _IsWithMaster = value Then Return
                _IsWithMaster = value
                RefreshDesign()
            End Set
        End Property

        Property IsWithLogs As Boolean
            Get
                Return _IsWithLogs
            End Get
            Set(value As Boolean)
                If _IsWithLogs = value Then Return
                _IsWithLogs = value
                RefreshDesign()
            End Set
        End Property

        ''' <summary>
        ''' Once True, FormClosing lets the form close. With logs the button turns into a Close
        ''' button and is enabled so the user can read the entries; without logs the form closes
        ''' immediately.
        ''' </summary>
        Property HasFinished As Boolean
            Get
                Return _HasFinished
            End Get
            Set(value As Boolean)

                _HasFinished = value

                'Isfinished
                If _HasFinished Then

                    If _IsWithLogs Then
                        FormFooter.CancelButtonText = TextSchliessen
                        FormFooter.CancelButtonEnabled = True
                    Else
                        Close()
                    End If
                Else
                    FormFooter.CancelButtonText = TextAbbrechen
                End If

            End Set
        End Property

        ''' <summary>
        ''' A blank title falls back to the default caption; surrounding spaces are trimmed before
        ''' comparing and assigning.
        ''' </summary>
        Property Title As String
            Get
                Return Text
            End Get
            Set(value As String)
                If value.Trim() = "" Then
                    value = "Fortschrittsanzeige"
                End If
                If Text = value.Trim() Then Return
                Text = value.Trim()
            End Set
        End Property

        ''' <summary>
        ''' These range properties write straight to the bar controls; Value and PerformStep clamp
        ''' or reject against them.
        ''' </summary>
        Property MinValue As Integer
            Get
                Return barProgress.Properties.Minimum
            End Get
            Set(value As Integer)
                barProgress.Properties.Minimum = value
            End Set
        End Property

        Property MinValueMaster As Integer
            Get
                Return barMaster.Properties.Minimum
            End Get
            Set(value As Integer)
                barMaster.Properties.Minimum = value
            End Set
        End Property

        Property MaxValue As Integer
            Get
                Return barProgress.Properties.Maximum
            End Get
            Set(value As Integer)
                barProgress.Properties.Maximum = value
            End Set
        End Property

        Property MaxValueMaster As Integer
            Get
                Return barMaster.Properties.Maximum
            End Get
            Set(value As Integer)
                barMaster.Properties.Maximum = value
            End Set
        End Property

        ''' <summary>
        ''' The text is wrapped by HinweisUmbrechen first; a changed text then re-measures the label
        ''' so the form can grow for a second line.
        ''' </summary>
        Property InfoText As String
            Get
                Return lblInfoText.Text
            End Get
            Set(value As String)
                value = HinweisUmbrechen(value)
                If lblInfoText.Text = value Then Return
                lblInfoText.Text = value
                InfoHoeheNachziehen()
                lblInfoText.Refresh()
            End Set
        End Property

        Property FooterText As String
            Get
                Return FormFooter.LabelText
            End Get
            Set(value As String)
                If FormFooter.LabelText = value.Trim Then Return
                FormFooter.LabelText = value.Trim
                FormFooter.Refresh()
            End Set
        End Property

        Property StatusImage As Image
            Get
                Return picStatus.Image
            End Get
            Set(value As Image)
                If picStatus.Image Is value Then Return
                picStatus.Image = value
                picStatus.Refresh()
            End Set
        End Property

        Property IsShowStatusImage As Boolean
            Get
                Return itemStatus.Visibility = LayoutVisibility.Always
            End Get
            Set(value As Boolean)
                SetItemVisible(itemStatus, value)
            End Set
        End Property

        Property IsShowFooterText As Boolean
            Get
                Return FormFooter.LabelVisible
            End Get
            Set(value As Boolean)
                If FormFooter.LabelVisible = value Then Return
                FormFooter.LabelVisible = value
                FormFooter.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Read by PerformStep as the amount added to the current value.
        ''' </summary>
        Property Increment As Integer
            Get
                Return barProgress.Properties.Step
            End Get
            Set(value As Integer)
                barProgress.Properties.Step = value
            End Set
        End Property

        Property IncrementMaster As Integer
            Get
                Return barMaster.Properties.Step
            End Get
            Set(value As Integer)
                barMaster.Properties.Step = value
            End Set
        End Property

        Private _Stand As Integer = 0

        ''' <summary>
        ''' Out-of-range values are ignored, not clamped: with range 0 to 100, setting 150 leaves
        ''' Value unchanged.
        ''' </summary>
        Property Value As Integer
            Get
                Return _Stand
            End Get
            Set(NewValue As Integer)
                If NewValue < MinValue Then Return
                If NewValue > MaxValue Then Return
                _Stand = NewValue
                barProgress.Position = NewValue
                DisplayProzent()
            End Set
        End Property

        ''' <summary>
        ''' Reads the bar position, which PerformStep updates only through DisplayProzent; while the
        ''' form is hidden or inside the 50 ms gap it can lag behind Value.
        ''' </summary>
        ReadOnly Property Percent As Single
            Get
                Return ProgressService.Anteil(barProgress.Position, barProgress.Properties.Minimum, barProgress.Properties.Maximum)
            End Get
        End Property

        ReadOnly Property PercentMaster As Single
            Get
                Return ProgressService.Anteil(barMaster.Position, barMaster.Properties.Minimum, barMaster.Properties.Maximum)
            End Get
        End Property

        ''' <summary>
        ''' The bar position is the only storage here; out-of-range values are ignored the same way
        ''' as in Value.
        ''' </summary>
        Property ValueMaster As Integer
            Get
                Return barMaster.Position
            End Get
            Set(NewValue As Integer)
                If NewValue < barMaster.Properties.Minimum Then Return
                If NewValue > barMaster.Properties.Maximum Then Return
                barMaster.Position = NewValue
                DisplayProzentMaster()
            End Set
        End Property

#End Region

#Region " Functions "

        ''' <summary>
        ''' Each constructor calls InitializeComponent before InitLogs, because InitLogs binds the
        ''' grid and sets the save button image.
        ''' </summary>
        Sub New(IsWithLogs As Boolean)
            InitializeComponent()
            InitLogs()
            lblInfoText.Text = ""
            lblProzent.Text = ""
            FormFooter.CancelButtonEnabled = True
            Text = "Fortschrittsanzeige"
            _IsWithLogs = IsWithLogs
            RefreshDesign()
        End Sub

        ''' <summary>
        ''' Passing Nothing as Title fails at the Trim call; unlike the Title property, a blank
        ''' title stays blank.
        ''' </summary>
        Sub New(IsWithLogs As Boolean, Title As String)
            InitializeComponent()
            InitLogs()
            Text = Title.Trim()
            lblInfoText.Text = ""
            lblProzent.Text = ""
            FormFooter.CancelButtonEnabled = True
            _IsWithLogs = IsWithLogs
            RefreshDesign()
        End Sub

        ''' <summary>
        ''' Assigns the log flag to the field directly, so RefreshDesign has to be called explicitly
        ''' afterwards.
        ''' </summary>
        Sub New(IsWithLogs As Boolean, Title As String, MinValue As Integer, MaxValue As Integer, Increment As Integer)
            InitializeComponent()
            InitLogs()
            Text = Title.Trim()
            lblInfoText.Text = ""
            lblProzent.Text = ""
            FormFooter.CancelButtonEnabled = True
            Me.MinValue = MinValue
            Me.MaxValue = MaxValue
            Me.Increment = Increment
            _IsWithLogs = IsWithLogs
            RefreshDesign()
        End Sub

        ''' <summary>
        ''' Skips RefreshDesign, so every item keeps the visibility set in the designer until a
        ''' layout property changes.
        ''' </summary>
        Sub New()
            InitializeComponent()
            InitLogs()
        End Sub

        ''' <summary>
        ''' ApplyHoehe does nothing before a handle exists, so sizing calls from the constructors
        ''' have no effect; it runs here at load and again once the form is shown.
        ''' </summary>
        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            ApplyHoehe()
        End Sub

        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            ApplyHoehe()
        End Sub

        ''' <summary>
        ''' For each bar exactly one of the plain bar and its marquee item is visible; EmptySpace
        ''' takes the place of the log group when there are no logs.
        ''' </summary>
        Private Sub RefreshDesign()
            SetItemVisible(itemMaster, _IsWithMaster AndAlso Not _IsShowMarqueeMaster)
            SetItemVisible(itemMasterMarquee, _IsWithMaster AndAlso _IsShowMarqueeMaster)
            SetItemVisible(itemProgress, Not _IsShowMarquee)
            SetItemVisible(itemProgressMarquee, _IsShowMarquee)
            SetItemVisible(groupLogs, _IsWithLogs)
            SetItemVisible(EmptySpace, Not _IsWithLogs)
            ApplyHoehe()
        End Sub

        ''' <summary>
        ''' Fixes the grid at twelve font heights (a 15 pixel font gives 180 pixels), keeps the
        ''' footer strip below the layout, and sets the client height to the layout's preferred
        ''' height. Resizing can change the preferred height again, so a second pass is allowed
        ''' before stopping.
        ''' </summary>
        Private Sub ApplyHoehe()
            If Not IsHandleCreated Then Exit Sub
            If LayoutMain.Height < 1 Then Exit Sub

            'Grid 12 Zeilen tief einblenden
            Dim tabelleHoehe As Integer = Font.Height * 12
            itemGrid.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
            itemGrid.MinSize = New Size(0, tabelleHoehe)
            itemGrid.MaxSize = New Size(0, tabelleHoehe)

            'Höhe der Form auf die Höhe des Layouts anpassen, unter Berücksichtigung des Fußbereichs
            Dim fussHoehe As Integer = ClientSize.Height - LayoutMain.Height

            'Der zurückgelieferten Wert wieder setzen (Skalierung wegen der Schriftart)
            MinimumSize = Size.Empty
            ' The loop ends early when the layout already has the wanted height or reports no
            ' preferred size.
            For v = 1 To 2
                Dim neueHoehe As Integer = LayoutMain.GetPreferredSize(Size.Empty).Height
                If neueHoehe < 1 OrElse neueHoehe = LayoutMain.Height Then Exit For
                ClientSize = New Size(ClientSize.Width, neueHoehe + fussHoehe)
            Next

            'Die minimale Höhe aus der vorhergehenden Bemessung
            MinimumSize = Size
        End Sub

        ''' <summary>
        ''' Puts everything after the first "Bitte warten..." or "Bitte warten…" (any case) on its
        ''' own line: "Bitte warten... Daten laden" becomes "Bitte warten...", a line break, then
        ''' "Daten laden". Nothing becomes an empty string, and text ending with the phrase is
        ''' returned trimmed but unsplit.
        ''' </summary>
        Private Shared Function HinweisUmbrechen(Text As String) As String
            Text = If(Text, "").Trim()

            Dim suchtexte As String() = {"Bitte warten...", "Bitte warten…"}
            For Each suchtext In suchtexte
                Dim position As Integer = Text.IndexOf(suchtext, StringComparison.OrdinalIgnoreCase)
                If position < 0 Then Continue For
                Dim endeSteuerText As Integer = position + suchtext.Length
                Dim rest As String = Text.Substring(endeSteuerText).Trim()
                If rest = "" Then Return Text
                Return Text.Substring(0, endeSteuerText) + vbCrLf + rest
            Next

            Return Text
        End Function

        ''' <summary>
        ''' Starting at -1 means the first measurement always differs and triggers a resize.
        ''' </summary>
        Private _InfoHoehe As Integer = -1

        ''' <summary>
        ''' Measures the label at its current width with unbounded height, and resizes the form only
        ''' when that height changes, not on every text change.
        ''' </summary>
        Private Sub InfoHoeheNachziehen()
            If Not IsHandleCreated Then Return
            If lblInfoText.Width < 1 Then Return

            'Aus Breite und Inhalt errechnen, wie hoch die Zeile wird
            Dim hoehe As Integer = lblInfoText.GetPreferredSize(New Size(lblInfoText.Width, 0)).Height
            If hoehe = _InfoHoehe Then Return
            _InfoHoehe = hoehe
            ApplyHoehe()
        End Sub

        ''' <summary>
        ''' Writes the visibility only when it differs, so repeated RefreshDesign calls leave
        ''' unchanged items alone.
        ''' </summary>
        Private Shared Sub SetItemVisible(oItem As DevExpress.XtraLayout.BaseLayoutItem, bVisible As Boolean)
            Dim neu As LayoutVisibility = If(bVisible, LayoutVisibility.Always, LayoutVisibility.Never)
            If oItem.Visibility = neu Then Return
            oItem.Visibility = neu
        End Sub

        ''' <summary>
        ''' Clamps to the range: with 0 to 10 and Increment 3, a value of 9 becomes 12 and then 10.
        ''' The bar position is set later by DisplayProzent.
        ''' </summary>
        Sub PerformStep()
            _Stand += Increment
            _Stand = If(_Stand < MaxValue, _Stand, MaxValue)
            _Stand = If(_Stand > MinValue, _Stand, MinValue)
            DisplayProzent()
        End Sub

        ''' <summary>
        ''' Unlike PerformStep this sets the bar position at once; only the repaint and message
        ''' pumping happen in DisplayProzentMaster.
        ''' </summary>
        Sub PerformStepMaster()
            Dim NewPosition As Integer = barMaster.Position + barMaster.Properties.Step
            NewPosition = If(NewPosition < barMaster.Properties.Maximum, NewPosition, barMaster.Properties.Maximum)
            NewPosition = If(NewPosition > barMaster.Properties.Minimum, NewPosition, barMaster.Properties.Minimum)
            barMaster.Position = NewPosition
            DisplayProzentMaster()
        End Sub

        ''' <summary>
        ''' HasFinished comes first so FormClosing lets the close through; with logs the setter only
        ''' relabels the button, and the Hide and Close here still shut the form. DoEvents processes
        ''' the resulting messages.
        ''' </summary>
        Sub CloseProgress()
            HasFinished = True
            Visible = False
            Hide()
            Close()
            Application.DoEvents()
        End Sub

#End Region

#Region " Internals "

        ''' <summary>
        ''' Not time-throttled: messages are pumped on the first call, whenever the rounded
        ''' percentage rises, and on every call after the counter passes 100. Progress is raised
        ''' only when the master bar is enabled.
        ''' </summary>
        Private Sub DisplayProzentMaster()

            Dim ProzentMaster As Integer = 0
            barMaster.Refresh()
            barMaster.Invalidate()
            If _LastPercentMaster = -1 Then Application.DoEvents()
            _CountStepMaster += 1
            'Prozentwert ermitteln:
            ProzentMaster = CInt(ProgressService.Anteil(barMaster.Position, barMaster.Properties.Minimum, barMaster.Properties.Maximum))

            'Bei gestiegenem Prozentwert oder nach 100 Schritten die Nachrichten verarbeiten
            If (ProzentMaster > _LastPercentMaster) Or _CountStepMaster > 100 Then Application.DoEvents()
            _LastPercentMaster = ProzentMaster
            If _CountStepMaster > 100 Then _CountStepMaster = 0

            If _IsWithMaster Then
                RaiseEvent Progress(CSng(_LastPercentMaster))
            End If

        End Sub

        ''' <summary>
        ''' Does nothing while the form is hidden, so progress reported before Show never reaches
        ''' the bar. Below the maximum it also returns while fewer than DoEventsAbstandMs have
        ''' passed, but a value at the maximum always gets through, so the final state is always
        ''' drawn.
        ''' </summary>
        Private Sub DisplayProzent()
            Dim Prozent As Double = 0
            Dim ProzentText As String = ""

            'Solange das Fenster nicht sichtbar ist, wird die Arbeit nicht unterbrochen
            If Not Visible Then Exit Sub
            Dim MinWert = MinValue
            Dim MaxWert = MaxValue

            'Solange der Vorgang nicht abgeschlossen ist, nur gelegentlich die Anzeige bedienen
            '- manche Vorgänge schreiten so schnell voran, dass sonst Arbeit liegen bliebe
            If _Stand < MaxWert AndAlso _SeitDoEvents.ElapsedMilliseconds < DoEventsAbstandMs Then Exit Sub
            ' Restarted only when an update goes through, so the gap is measured from the last
            ' real repaint, not from the last call.
            _SeitDoEvents.Restart()

            'Slider auf den Wert setzen.
            barProgress.Position = _Stand

            ' soll das Fenster den Prozentsatz anzeigen? Nur wenn es einen Zähler gibt, den man als Prozent sehen kann
            SetItemVisible(itemProzent, _IsShowPercent AndAlso MaxWert > MinWert)

            'Prozentwert ermitteln:
            Prozent = ProgressService.Anteil(_Stand, MinWert, MaxWert)

            ' der Text hinter dem Balken nur, wenn die Prozentanzeige will
            If _IsShowPercent Then
                ProzentText = ProgressService.ProzentText(_Stand, MinWert, MaxWert)
                ' The label is written only when the trimmed text changes, which avoids redrawing
                ' the same percentage.
                If ProzentText.Trim() <> If(lblProzent.Text, "").Trim() Then lblProzent.Text = ProzentText
            End If
            _LastPercent = Prozent
            _CountStep = 0

            barProgress.Refresh()
            Application.DoEvents()

            ' With a master bar the Progress event comes from DisplayProzentMaster instead.
            If Not _IsWithMaster Then
                RaiseEvent Progress(CSng(_LastPercent))
            End If

        End Sub

#End Region

#Region " Log-Anzeige "

        ''' <summary>
        ''' Called once from each constructor; a second call would add the same columns again and
        ''' fail. Img holds PNG bytes for the grid's icon, and Uhrzeit is stored as preformatted
        ''' text.
        ''' </summary>
        Private Sub InitLogs()

            Dim bRes As New clsRessourcen
            _Logs.Columns.Add("Img", GetType(Byte()))
            _Logs.Columns.Add("Type", GetType(String))
            _Logs.Columns.Add("Uhrzeit", GetType(String))
            _Logs.Columns.Add("Log", GetType(String))
            gridLogs.DataSource = _Logs

            cmdSaveLogs.ImageOptions.Image = bRes.GetImage(eIcons16.Save)

        End Sub

        ''' <summary>
        ''' Does nothing unless logs are enabled. The type labels are padded to the same width so
        ''' the lines of the saved file line up. The new last row is focused and scrolled into view,
        ''' and DoEvents lets it appear while the work keeps running.
        ''' </summary>
        Sub AddLogText(LogText As String, Type As LogType)

            Dim bRes As New clsRessourcen
            Dim row As DataRow

            If Not _IsWithLogs Then Exit Sub
            row = _Logs.NewRow()
            row("Uhrzeit") = Format(Now, "HH:mm:ss")
            row("Log") = LogText

            Select Case Type
                Case LogType.eInfo
                    row("Img") = bRes.GetArray(eIcons16.Information, ImageFormat.Png)
                    row("Type") = "Info    :"
                Case LogType.eWarning
                    row("Img") = bRes.GetArray(eIcons16.Warning, ImageFormat.Png)
                    row("Type") = "Warnung :"
                Case LogType.eError
                    row("Img") = bRes.GetArray(eIcons16.Error, ImageFormat.Png)
                    row("Type") = "Error   :"
            End Select

            _Logs.Rows.Add(row)

            viewLogs.FocusedRowHandle = viewLogs.RowCount - 1
            viewLogs.MakeRowVisible(viewLogs.FocusedRowHandle)
            gridLogs.Refresh()
            Application.DoEvents()

        End Sub

        ''' <summary>
        ''' Deletes any existing file, then writes one line per log row, opening the file anew for
        ''' each row: the first row creates it, later rows append. Success is judged only by whether
        ''' the file exists afterwards.
        ''' </summary>
        Private Sub cmdSaveLogs_Click(sender As Object, e As EventArgs) Handles cmdSaveLogs.Click

            Dim saveFileDialog1 As New SaveFileDialog
            Dim file As String
            Dim text As String
            Dim i As Integer

            With saveFileDialog1
                .Filter = "Log Datei (*.log)|*.log"
                .FilterIndex = 1
                .Title = "Log Datei speichern"
                .CheckPathExists = True
                .RestoreDirectory = True
                .DefaultExt = "*.log"
                ' Cancelling the dialog leaves without writing anything.
                If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                Application.DoEvents()
                file = .FileName
                If file = "" Then Exit Sub
            End With

            'Wenn der Ablageordner nicht vorhanden ist, ihn erstellen...
            If Not IO.Directory.Exists(IO.Path.GetDirectoryName(file)) Then
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
            End If

            'Gibt es schon eine Datei mit dem Namen?, dann
            ' Vorhandene Datei samt Log-Infos löschen...
            If System.IO.File.Exists(file) Then
                System.IO.File.Delete(file)
                ' If the old file survives the delete, the new content is not mixed into it; the
                ' user is warned and the save stops.
                If System.IO.File.Exists(file) Then
                    clsTaskDialog.ZeigeMeldung(Nothing, "Log-Datei bereits vorhanden",
                                            "Die Log Datei konnte nicht gespeichert werden, da bereits eine Datei mit diesem Namen vorhanden ist.",
                                            Title, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If
            End If

            For i = 0 To _Logs.Rows.Count - 1
                text = _Logs.Rows(i).Item("Uhrzeit").ToString + " - "
                text += _Logs.Rows(i).Item("Type").ToString + " "
                text += _Logs.Rows(i).Item("Log").ToString + ControlChars.NewLine
                ' GetBytes emits no byte order mark, so the rows are simply concatenated as UTF-8.
                Dim info() As Byte = New System.Text.UTF8Encoding().GetBytes(text)
                ' Schreibt die Datei und fügt an
                If System.IO.File.Exists(file) Then
                    Using fs = New System.IO.FileStream(file, System.IO.FileMode.Append)
                        fs.Write(info, 0, info.Length)
                    End Using
                Else
                    Using fs = New System.IO.FileStream(file, System.IO.FileMode.OpenOrCreate)
                        fs.Write(info, 0, info.Length)
                    End Using
                End If
            Next

            ' With an empty log no row is written and no file exists, so this branch reports the
            ' save as failed.
            If Not System.IO.File.Exists(file) Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Log-Datei nicht gespeichert",
                                        "Die Log Datei konnte nicht gespeichert werden.",
                                        Title, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Else
                clsTaskDialog.ZeigeMeldung(Nothing, "Log-Datei gespeichert",
                                        "Die Log Datei wurde gespeichert.",
                                        Title, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If
        End Sub

#End Region

#Region " EventHandling "

        ''' <summary>
        ''' The button text decides: after HasFinished has relabeled it, the form closes; otherwise
        ''' the flag is set and the event raised, and the form stays open for the caller to finish.
        ''' </summary>
        Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
            If FormFooter.CancelButtonText = TextSchliessen Then
                Close()
            Else
                _CancelClicked = True
                RaiseEvent CancelClicked()
            End If
        End Sub

        ''' <summary>
        ''' Until HasFinished is True the form never closes here: with cancelling disabled the close
        ''' is refused silently, otherwise it is treated as a cancel request and still refused.
        ''' </summary>
        Private Sub frmProgress_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
            If HasFinished Then Exit Sub
            If Not FormFooter.CancelButtonEnabled Then e.Cancel = True : Exit Sub
            _CancelClicked = True
            RaiseEvent CancelClicked()
            e.Cancel = True
        End Sub

        ''' <summary>Zeigt den Dialog als untergeordnetes Fenster des angegebenen Fensters an.</summary>
        ''' <param name="hWndOwner">Handle des besitzenden Fensters</param>
        Public Sub ShowAsChild(hWndOwner As Integer)

            ' Das Fenster zum Handle ermitteln; ohne gefundenes Fenster ohne Besitzer anzeigen
            Dim owner As IWin32Window = Control.FromHandle(New IntPtr(hWndOwner))
            ' Control.FromHandle only finds windows created by Windows Forms in this process, so a
            ' handle of any other window leads to an ownerless display.
            If owner IsNot Nothing Then
                Show(owner)
            Else
                Show()
            End If
        End Sub

#End Region

    End Class
End Namespace
