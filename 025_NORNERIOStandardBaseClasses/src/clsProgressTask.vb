Imports System.Drawing

''' <summary>
''' A running job created by ProgressService.Start. It keeps its own copy of the display values.
''' Changes go to the sink that was current at Start, and only while this task is the topmost one
''' and has not ended.
''' </summary>
Public Class clsProgressTask
    Implements IProgressTask

    ''' <summary>
    ''' Never changed here. The constructor copies its values into the fields below, so the getters
    ''' report the current state while Info keeps the start values.
    ''' </summary>
    Private ReadOnly _Info As clsProgressInfo   ' Nur lesen: Originale Basis-Daten
    ''' <summary>
    ''' Fixed at creation. A sink pushed later does not receive this task's messages.
    ''' </summary>
    Private ReadOnly _Sink As IProgressSink
    Private _Value As Integer
    Private _ValueMaster As Integer
    Private _MinValue As Integer
    Private _MinValueMaster As Integer
    Private _MaxValue As Integer
    Private _MaxValueMaster As Integer
    Private _Increment As Integer
    Private _IncrementMaster As Integer
    Private _Title As String
    Private _InfoText As String
    Private _FooterText As String
    Private _IsShowFooterText As Boolean
    Private _IsWithMaster As Boolean
    Private _IsShowPercent As Boolean
    Private _IsShowMarquee As Boolean
    Private _IsShowStatusImage As Boolean
    Private _StatusImage As Drawing.Image
    Private _AllowCancel As Boolean
    ''' <summary>
    ''' Not taken from Info, so every new task starts visible.
    ''' </summary>
    Private _IsVisible As Boolean = True
    Private _IsCancelRequested As Boolean = False
    Private _HasEnded As Boolean = False

    ''' <summary>
    ''' Konstruktor ist Friend. Keine Instanzen außerhalb dieser Bibliothek erlaubt.
    ''' </summary>
    Friend Sub New(oInfo As clsProgressInfo, oSink As IProgressSink)

        ' oInfo must not be Nothing. ProgressService.Start passes a new clsProgressInfo when it is
        ' given Nothing.
        _Info = oInfo
        _Sink = oSink

        _Value = oInfo.Value
        _ValueMaster = oInfo.ValueMaster
        _MinValue = oInfo.MinValue
        _MinValueMaster = oInfo.MinValueMaster
        _MaxValue = oInfo.MaxValue
        _MaxValueMaster = oInfo.MaxValueMaster
        _Increment = oInfo.Increment
        _IncrementMaster = oInfo.IncrementMaster
        _Title = oInfo.Title
        _InfoText = oInfo.InfoText
        _FooterText = oInfo.FooterText
        _IsShowFooterText = oInfo.IsShowFooterText
        _IsWithMaster = oInfo.IsWithMaster
        _IsShowPercent = oInfo.IsShowPercent
        _IsShowMarquee = oInfo.IsShowMarquee
        _IsShowStatusImage = oInfo.IsShowStatusImage
        _StatusImage = oInfo.StatusImage
        _AllowCancel = oInfo.AllowCancel
    End Sub


    ''' <summary>
    ''' Enthält die ursprünglichen Vorgabewerte als Basis
    ''' </summary>
    Public ReadOnly Property Info As clsProgressInfo
        Get
            Return _Info
        End Get
    End Property

    ''' <summary>
    ''' Gibt Ziel zurück, dem TaskStarted, TaskUpdated usw. mitgeteilt werden.
    ''' </summary>
    Friend ReadOnly Property Sink As IProgressSink
        Get
            Return _Sink
        End Get
    End Property

    ''' <summary>
    ''' Ist diese Arbeit beendet?
    ''' </summary>
    Public ReadOnly Property HasEnded As Boolean
        Get
            Return _HasEnded
        End Get
    End Property

    ''' <summary>
    ''' Legt den Fortschrittswert in CurrentAction fest oder fragt ihn ab.
    ''' </summary>
    Public Property Value As Integer Implements IProgressTask.Value
        Set(ByVal Wert As Integer)
            ' Equal values return early, so setting the same value again sends no extra update to
            ' the sink. Value is not clamped to MinValue..MaxValue; Percent does the clamping.
            If _Value = Wert Then Return
            _Value = Wert
            Update()
        End Set
        Get
            Return _Value
        End Get
    End Property

    ''' <summary>
    ''' Legt den Fortschrittswert in MasterAction fest oder fragt ihn ab.
    ''' </summary>
    Public Property ValueMaster As Integer Implements IProgressTask.ValueMaster
        Set(ByVal Wert As Integer)
            If _ValueMaster = Wert Then Return

            _ValueMaster = Wert
            Update()
        End Set
        Get
            Return _ValueMaster
        End Get
    End Property

    ''' <summary>
    ''' Legt den Minimalwert fest, den Value erreichen kann. 
    ''' </summary>
    Public Property MinValue As Integer Implements IProgressTask.MinValue
        Set(ByVal Wert As Integer)
            If _MinValue = Wert Then Return

            _MinValue = Wert
            Update()
        End Set
        Get
            Return _MinValue
        End Get
    End Property

    ''' <summary>
    ''' Legt den Minimalwert fest, den ValueMaster erreichen kann. 
    ''' </summary>
    Public Property MinValueMaster As Integer Implements IProgressTask.MinValueMaster
        Set(ByVal Wert As Integer)
            If _MinValueMaster = Wert Then Return
            _MinValueMaster = Wert
            Update()
        End Set
        Get
            Return _MinValueMaster
        End Get
    End Property

    ''' <summary>
    ''' Legt den Maximalwert fest, den Value erreichen kann. 
    ''' </summary>
    Public Property MaxValue As Integer Implements IProgressTask.MaxValue
        Set(ByVal Wert As Integer)
            If _MaxValue = Wert Then Return
            _MaxValue = Wert
            Update()
        End Set
        Get
            Return _MaxValue
        End Get
    End Property

    ''' <summary>
    ''' Legt den Maximalwert fest, den ValueMaster erreichen kann. 
    ''' </summary>
    Public Property MaxValueMaster As Integer Implements IProgressTask.MaxValueMaster
        Set(ByVal Wert As Integer)
            If _MaxValueMaster = Wert Then Return
            _MaxValueMaster = Wert
            Update()
        End Set
        Get
            Return _MaxValueMaster
        End Get
    End Property

    ''' <summary>
    ''' Um wieviel soll der Value erhöht werden, wenn PerformStep aufgerufen wird.
    ''' </summary>
    Public Property Increment As Integer Implements IProgressTask.Increment
        Set(ByVal Wert As Integer)
            ' No Update here, because the step size is not displayed and only takes effect in
            ' PerformStep.
            _Increment = Wert
        End Set
        Get
            Return _Increment
        End Get
    End Property

    ''' <summary>
    ''' Um wieviel soll der ValueMaster erhöht werden, wenn PerformStepMaster aufgerufen wird.
    ''' </summary>
    Public Property IncrementMaster As Integer Implements IProgressTask.IncrementMaster
        Set(ByVal Wert As Integer)
            _IncrementMaster = Wert
        End Set
        Get
            Return _IncrementMaster
        End Get
    End Property

    ''' <summary>
    ''' Legt den anzuzeigenden Titel fest oder fragt ihn ab.
    ''' </summary>
    Public Property Title As String Implements IProgressTask.Title
        Set(ByVal Wert As String)
            ' Nothing is stored as "", so after a set the getter never returns Nothing. Only a
            ' value copied from Info can still be Nothing.
            Dim sNeu As String = If(Wert, "")
            If String.Equals(_Title, sNeu) Then Return
            _Title = sNeu
            Update()
        End Set
        Get
            Return _Title
        End Get
    End Property

    ''' <summary>
    ''' Legt den anzuzeigenden InfoText fest oder fragt ihn ab.
    ''' </summary>
    Public Property InfoText As String Implements IProgressTask.InfoText
        Set(ByVal Wert As String)
            Dim sNeu As String = If(Wert, "")
            If String.Equals(_InfoText, sNeu) Then Return
            _InfoText = sNeu
            Update()
        End Set
        Get
            Return _InfoText
        End Get
    End Property

    ''' <summary>
    ''' Legt den FooterText fest, der auch Fortschrittswerte anzeigen kann, oder fragt ihn ab.
    ''' </summary>
    Public Property FooterText As String Implements IProgressTask.FooterText
        Set(ByVal Wert As String)
            Dim sNeu As String = If(Wert, "")
            If String.Equals(_FooterText, sNeu) Then Return
            _FooterText = sNeu
            Update()
        End Set
        Get
            Return _FooterText
        End Get
    End Property

    ''' <summary>
    ''' Legt fest, ob Master-Level angezeigt wird oder fragt das ab.
    ''' </summary>
    Public Property IsWithMaster As Boolean Implements IProgressTask.IsWithMaster
        Set(value As Boolean)
            If _IsWithMaster = value Then Return
            _IsWithMaster = value
            Update()
        End Set
        Get
            Return _IsWithMaster
        End Get
    End Property

    ''' <summary>
    ''' Legt fest, ob Prozente in der Fortschrittsanzeige angezeigt werden sollen
    ''' </summary>
    Public Property IsShowPercent As Boolean Implements IProgressTask.IsShowPercent
        Set(value As Boolean)
            If _IsShowPercent = value Then Return
            _IsShowPercent = value
            Update()
        End Set
        Get
            Return _IsShowPercent
        End Get
    End Property

    ''' <summary>
    ''' Legt fest, ob FooterText mit den Fortschrittswerten angezeigt werden soll.
    ''' </summary>
    Public Property IsShowFooterText As Boolean Implements IProgressTask.IsShowFooterText
        Get
            Return _IsShowFooterText
        End Get
        Set(value As Boolean)
            If _IsShowFooterText = value Then Return
            _IsShowFooterText = value
            Update()
        End Set
    End Property

    ''' <summary>
    ''' Legt fest, ob eine Laufanzeige angezeigt werden soll.
    ''' </summary>
    Public Property IsShowMarquee As Boolean Implements IProgressTask.IsShowMarquee
        Set(value As Boolean)
            If _IsShowMarquee = value Then Return
            _IsShowMarquee = value
            Update()
        End Set
        Get
            Return _IsShowMarquee
        End Get
    End Property

    ''' <summary>
    ''' Legt fest, ob das Fortschrittsfenster rechts oben das Bild von StatusImage anzeigt.
    ''' </summary>
    Public Property IsShowStatusImage As Boolean Implements IProgressTask.IsShowStatusImage
        Set(value As Boolean)
            If _IsShowStatusImage = value Then Return
            _IsShowStatusImage = value
            Update()
        End Set
        Get
            Return _IsShowStatusImage
        End Get
    End Property

    ''' <summary>
    ''' Legt das Bild für das Fortschrittsfenster fest, das angezeigt wird, wenn IsShowStatusImage = True.
    ''' </summary>
    Public Property StatusImage As Drawing.Image Implements IProgressTask.StatusImage
        Set(value As Drawing.Image)
            ' Compared by reference, so assigning another Image instance with the same pixels
            ' still triggers an update.
            If _StatusImage Is value Then Return
            _StatusImage = value
            Update()
        End Set
        Get
            Return _StatusImage
        End Get
    End Property

    ''' <summary>
    ''' Legt fest, ob ein Abbrechen in der Fortschrittsanzeige explizit zugelassen wird.
    ''' </summary>
    Public Property AllowCancel As Boolean Implements IProgressTask.AllowCancel
        Set(value As Boolean)
            If _AllowCancel = value Then Return
            _AllowCancel = value
            Update()
        End Set
        Get
            Return _AllowCancel
        End Get
    End Property

    ''' <summary>
    ''' Kann diese Task eine Anzeige erzeugen?
    ''' Das Fortschrittsfenster ist nur sichtbar, wenn mindestens ein IsVisible=TRUE ist.
    ''' </summary>
    Public Property IsVisible As Boolean Implements IProgressTask.IsVisible
        Set(value As Boolean)
            If _IsVisible = value Then Return
            _IsVisible = value
            Update()
        End Set
        Get
            Return _IsVisible
        End Get
    End Property

    ''' <summary>
    ''' Anteil von Value zwischen MinValue und MaxValue in Prozent.
    ''' Falls MinValue >= MaxValue ist, wird 0 zurückgegeben.
    ''' Wenn Value kleiner als Minimalwert ist, wird 0 zurückgegeben,
    ''' wenn Value größer als Maximalwert ist, wird
    ''' immer 100 zurückgegeben. 
    ''' </summary>
    Public ReadOnly Property Percent As Single Implements IProgressTask.Percent
        Get
            ' Example: Value 30 in 0..120 gives 25, Value 150 gives 100, and MinValue equal to
            ' MaxValue gives 0.
            Return ProgressService.Anteil(_Value, _MinValue, _MaxValue)
        End Get
    End Property

    ''' <summary>
    ''' Anteil von ValueMaster zwischen MinValueMaster und MaxValueMaster in Prozent.
    ''' Falls MinValueMaster >= MaxValueMaster ist, wird 0 zurückgegeben.
    ''' Wenn ValueMaster kleiner als Minimalwert ist, wird 0 zurückgegeben,
    ''' wenn ValueMaster größer als Maximalwert ist, wird
    ''' immer 100 zurückgegeben. 
    ''' </summary>
    Public ReadOnly Property PercentMaster As Single Implements IProgressTask.PercentMaster
        Get
            Return ProgressService.Anteil(_ValueMaster, _MinValueMaster, _MaxValueMaster)
        End Get
    End Property

    ''' <summary>
    ''' Abbruch angefordert?
    ''' </summary>
    Public ReadOnly Property IsCancelRequested As Boolean Implements IProgressTask.IsCancelRequested
        Get
            Return _IsCancelRequested
        End Get
    End Property

    ''' <summary>
    ''' Value um Increment erhöhen.
    ''' </summary>
    Public Sub PerformStep() Implements IProgressTask.PerformStep
        ' There is no check against MaxValue. Value may pass it, and Percent then stays at 100.
        _Value += _Increment
        Update()
    End Sub

    ''' <summary>
    ''' ValueMaster um IncrementMaster erhöhen.
    ''' </summary>
    Public Sub PerformStepMaster() Implements IProgressTask.PerformStepMaster
        _ValueMaster += _IncrementMaster
        Update()
    End Sub

    ''' <summary>
    ''' Fügt einen Text zum Logbuch der aktuellen Action hinzu.
    ''' </summary>
    Public Sub AddLogText(ByVal LogText As String, ByVal Type As eProgressLogType) Implements IProgressTask.AddLogText
        ' Nothing is logged after the end. Unlike Update, log entries are sent even when this task
        ' is not the topmost one.
        If _HasEnded Then Return
        ProgressService.Signal()
        Try
            ' A failing sink is ignored, so display errors do not stop the job.
            _Sink.TaskLogged(Me, If(LogText, ""), Type)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Abbruch anfordern.
    ''' </summary>
    Public Sub RequestCancel()
        ' This only sets the flag; the job must poll IsCancelRequested and finish itself. This
        ' method is not part of IProgressTask.
        _IsCancelRequested = True
    End Sub

    ''' <summary>
    ''' Task beenden.
    ''' </summary>
    Public Sub Finish() Implements IProgressTask.Finish
        If _HasEnded Then Return
        ' EndTask also ends every task started after this one and reports those as abandoned.
        ' Finishing an outer task therefore ends its nested tasks.
        ProgressService.EndTask(Me)
    End Sub

    ''' <summary>
    ''' Markiert die Task als beendet.
    ''' </summary>
    Friend Sub MarkAsEnded()
        ' Called by ProgressService only after the task has left the list. From then on Update and
        ' AddLogText do nothing.
        _HasEnded = True
    End Sub

    ''' <summary>
    ''' Fordert das Fortschrittsfenster zur Neuanzeige auf.
    ''' </summary>
    Public Sub Refresh() Implements IProgressTask.Refresh
        ' The sink gets IsForced = True even when no value has changed.
        Update(True)
    End Sub

    ''' <summary>
    ''' Ruft Update auf, um Data Binding zu ermöglichen.
    ''' </summary>
    Private Sub Update()
        Update(False)
    End Sub

    ''' <summary>
    ''' Ruft Update auf, um Data Binding zu ermöglichen.
    ''' </summary>
    Private Sub Update(bErzwungen As Boolean)
        ' An ended task stays silent. Otherwise the watchdog is reset even for a task that is not
        ' topmost, so outer work still counts as alive. Only the topmost task reaches the sink; a
        ' covered task is shown again through TaskActivated once it is on top.
        If _HasEnded Then Return

        ' Den Watchdog zurücksetzen
        ProgressService.Signal()

        ' Wenn diese Task nicht die aktuelle Task ist, wird sie nicht aktualisiert.
        If Not ProgressService.IsTopTask(Me) Then Return

        Try
            ' Sink errors are swallowed so that a broken display cannot break the job.
            _Sink.TaskUpdated(Me, bErzwungen)
        Catch
        End Try
    End Sub

#Region "IDisposable Support"
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Lets a Using block end the task. A second Finish or Dispose does nothing because of the
        ' HasEnded check.
        Finish()
        GC.SuppressFinalize(Me)
    End Sub

#End Region
End Class
