Imports DevExpress.Utils.Diagnostics
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Namespace DevEx
  ''' <summary>
  ''' Spürt das Werfen der MessageBox „InvalidLookUpEditValueType“ des DevExpress-
  ''' Paint-APIs in einem frei wählbaren Zeitfenster auf. Die Fehlermeldung entsteht
  ''' beim Zeichnen und meldet ein LookUpEdit, dessen Wert per
  ''' <see cref="Type.IsInstanceOfType"/> nicht zu seiner deklarierten Art
  ''' passt; die Ausgabe nennt weder Editor noch Spalte. Zur Laufzeit muss der Auslöser
  ''' deswegen im Debugger gesucht werden, indem ein Listener die Textausgabe des
  ''' Paint-API-Fehlers belauscht und ihr den Aufrufstapel beimischt. Ergänzend findet
  ''' der reine Lese-Scan <see cref="PruefeLookUpControls(Control)"/> solche Fehlfelder
  ''' read-only. Der Paint-API-Fehler kann durch <see cref="AusnahmeStattMeldung"/>
  ''' als Ausnahme statt als Meldung gemeldet werden.
  ''' </summary>
  Public NotInheritable Class clsPaintApiDiagnose

#Region "Konstanten"

    ''' <summary>
    ''' Aktivieren and Deaktivieren both fetch the trace source by this name, so the listener is
    ''' removed from the same source it was added to.
    ''' </summary>
    Private Const cTraceSourceName = "DevExpress Paint API"

#End Region

#Region "Felder"

    ''' <summary>
    ''' All state is shared. IsAktiv depends only on _Listener, so _Listener is set first on
    ''' activation and cleared last on deactivation.
    ''' </summary>
    Private Shared _Listener As clsPaintApiListener = Nothing
    Private Shared _Faenger As clsAusgabeFaenger = Nothing
    Private Shared _Timer As Timer = Nothing
    ''' <summary>
    ''' Holds the finding texts already written by the timer scan, so each one is reported only once
    ''' per activation.
    ''' </summary>
    Private Shared _Gemeldet As New List(Of String)
    Private Shared _IsHaltNachFund As Boolean = False

#End Region

    ''' <summary>
    ''' Only shared members exist, so no instance can be created.
    ''' </summary>
    Private Sub New()
    End Sub

#Region "Eigenschaften"

    ''' <summary>
    ''' <c>True</c> nach erfolgter Aktivierung
    ''' </summary>
    Public Shared ReadOnly Property IsAktiv As Boolean
      Get
        Return _Listener IsNot Nothing
      End Get
    End Property

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Meldet dem Debug-Log (das Output-Fenster des Debuggers) den Paint-Api-Fehler
    ''' mit dem Programmstapel.
    ''' </summary>
    ''' <param name="Filter">
    ''' Textfragment, der im Fehlertext enthalten sein muss; ansonsten kein Hinweis in das
    ''' Log. Mit dem Vorgabewert „InvalidLookUpEditValueType“ wird genau die strittige
    ''' Fehlermeldung herangezogen, nur diese. Leer zeichnet alles auf.
    ''' </param>
    ''' <param name="MitDebuggerHalt">
    ''' Unterbricht die Programmausführung im Debugger beim Auftreten eines
    ''' Fehlerhinweises.
    ''' </param>
    ''' <returns>
    ''' <c>true</c>, wenn eingeschaltet, <c>false</c> andernfalls.
    ''' Der Debugger-Halt wird nur unterstützt, wenn ein Debugger angehangen ist.
    ''' </returns>
    ''' <example>Aktivieren()</example>
    Public Shared Function Aktivieren(
      Optional Filter As String = "InvalidLookUpEditValueType",
      Optional MitDebuggerHalt As Boolean = False) As Boolean

      ' A second call changes nothing and returns True, so a different filter or halt flag takes
      ' effect only after Deaktivieren.
      If _Listener IsNot Nothing Then Return True
      Dim oSource As TraceSource
      Try
        ' If the source cannot be fetched, False is returned before anything is registered, so no
        ' partial setup is left behind.
        oSource = DevExpress.XtraPrinting.Tracer.GetSource(cTraceSourceName, SourceLevels.All)
      Catch e As Exception
        Return False
      End Try
      If oSource Is Nothing Then Return False

      _Listener = New clsPaintApiListener(Filter, MitDebuggerHalt)
      ' Level All makes every event of the source reach the listener, so the filter alone decides
      ' what is reported.
      oSource.Switch.Level = SourceLevels.All
      oSource.Listeners.Add(_Listener)

      ' Zwei Belauscher arbeiten zusammen. Der DevEx-Trace-Belauscher fasst die strittige
      ' Fehlermeldung selbst nicht mehr in Worte, schreibt sie aber zeitgleich ohne
      ' Aufrufstapel in die eingebaute Trace-Ausgabe. Genau dort fischt der
      ' Ausgabefaenger und ergänzt den Stapel
      _Faenger = New clsAusgabeFaenger(Filter, MitDebuggerHalt)
      ' Trace.Listeners is process-wide, so this listener also sees every Trace output of the
      ' application.
      System.Diagnostics.Trace.Listeners.Add(_Faenger)

      _IsHaltNachFund = MitDebuggerHalt
      ' Cleared so findings from an earlier activation are reported again.
      _Gemeldet.Clear()
      ' A Tick-based timer runs on the UI thread, so the scan reads the controls on their own
      ' thread. It needs a running message loop.
      _Timer = New Timer
      ' Every 2000 ms all open forms are scanned completely.
      _Timer.Interval = 2000
      AddHandler _Timer.Tick, AddressOf Timer_Tick
      _Timer.Start()

      ' The "[PaintApiDiagnose" prefix makes clsAusgabeFaenger skip this line, even with an empty
      ' filter.
      Trace.WriteLine("[PaintApiDiagnose] eingeschaltet" &
        If(String.IsNullOrWhiteSpace(Filter), "",
           " (Filter: " & Filter & ")") &
        If(MitDebuggerHalt, ", Debugger hält an", ""))
      Return True

    End Function

    ''' <summary>
    ''' Prüft, ob die DevEX-<see cref="XtraEditors.LookUpEditBase"/>-Steuerelemente
    ''' verfügbar eingerichtet und abgefüllt sind
    ''' </summary>
    ''' <param name="Wurzel">
    ''' Darunter suchen, Vorgabewert ist die Steuerelemente aller geöffneten Formulare
    ''' </param>
    ''' <returns>Liste, Leertext ist korrekt</returns>
    ''' <example>PruefeLookUpControls()</example>
    ''' <remarks>
    ''' Dies ist der Einstieg, der im sofortigen Fenster ausgeführt werden kann, um
    ''' zu ermitteln, ob irgendwo ein falsches Feld existiert
    ''' </remarks>
    Public Shared Function PruefeLookUpControls(
                               Optional Wurzel As Control = Nothing) As String

      Dim oRet As New Text.StringBuilder
      Dim oBefunde = SammleBefunde(Wurzel)
      If oBefunde.Count = 0 Then
        Trace.WriteLine("[PaintApiDiagnose] Kein LookUp-Steuerelement mit" &
                        " abweichendem Werttyp gefunden.")
        ' An empty string means no conflicting LookUp editor was found.
        Return ""
      End If
      For Each sBefund In oBefunde
        oRet.AppendLine(sBefund)
      Next
      Trace.WriteLine("[PaintApiDiagnose] LookUp-Steuerelemente mit abweichendem " &
                      "Werttyp:" & Environment.NewLine & oRet.ToString)
      Return oRet.ToString
    End Function

    ''' <summary>
    ''' Bei jeder Ausführung eine weitere Prüfung auf Verstöße vornehmen und neue
    ''' Befunde melden, im Takt von <see cref="_Timer"/>
    ''' </summary>
    ''' <param name="sender">Die Ressource</param>
    ''' <param name="e">Event-Argumente</param>
    Private Shared Sub Timer_Tick(sender As Object, e As EventArgs)

      Dim oBefunde As List(Of String)
      Dim bNeuerFund As Boolean = False
      Try
        ' A failed scan is skipped silently. The next tick tries again.
        oBefunde = SammleBefunde(Nothing)
      Catch ex As Exception
        Return
      End Try

      For Each sBefund In oBefunde
        ' Deduplication uses the full text, which includes the current value. A changed value for
        ' the same editor therefore counts as a new finding.
        If _Gemeldet.Contains(sBefund) Then Continue For
        _Gemeldet.Add(sBefund)
        bNeuerFund = True
        Trace.WriteLine("[PaintApiDiagnose/Scan] " & sBefund)
      Next

      ' Bei neuem Fund ggf. im Debugger anhalten
      If bNeuerFund AndAlso _IsHaltNachFund AndAlso Debugger.IsAttached Then
        Debugger.Break()
      End If

    End Sub

    ''' <summary>
    ''' Sammelt die Befunde der LookUp-Steuerelemente
    ''' </summary>
    ''' <param name="Wurzel">Bezugsstelle. <c>Nothing</c>, um alle offenen
    ''' Formulare zu ermitteln.</param>
    ''' <returns>Liste der Befunde</returns>
    Private Shared Function SammleBefunde(Wurzel As Control) As List(Of String)

      Dim oBefunde As New List(Of String)

      If Wurzel IsNot Nothing Then
        PruefeControl(Wurzel, Bezeichnung(Wurzel), oBefunde)
        Return oBefunde
      End If

      ' OpenForms is copied first, so forms opened or closed during the scan do not disturb the
      ' enumeration.
      Dim oFormen As New List(Of Form)
      For Each oform As Form In Application.OpenForms
        oFormen.Add(oform)
      Next

      For Each oForm In oFormen
        PruefeControl(oForm, Bezeichnung(oForm), oBefunde)
      Next
      Return oBefunde
    End Function

    ''' <summary>
    ''' Liefert die Bezeichnung des <see cref="Control"/>: den Namen oder, wenn
    ''' dieser leer ist, den Typnamen
    ''' </summary>
    ''' <param name="Control">Prüfling</param>
    ''' <returns>Bezeichnung des Control</returns>
    Private Shared Function Bezeichnung(Control As Control) As String
      If Control.Name.Trim <> "" Then Return Control.Name
      Return Control.GetType.Name
    End Function

    ''' <summary>
    ''' Prüft, ob das übergebene <see cref="Control"/> eine widersprüchliche
    ''' Zuordnung hat
    ''' </summary>
    ''' <param name="Control">Prüfling</param>
    ''' <param name="Pfad">Die Fundstelle</param>
    ''' <param name="Befunde">Liste der Befunde</param>
    Private Shared Sub PruefeControl(Control As Control, Pfad As String,
                                     Befunde As List(Of String))

      ' Kommt nur bei Editoren mit LookUp-Technik vor
      Dim oEditor = TryCast(Control, LookUpEditBase)
      If oEditor IsNot Nothing Then
        Dim sBefund = PruefeLookUp(oEditor, Pfad)
        If sBefund <> "" Then Befunde.Add(sBefund)
      End If
      ' The children of a LookUp editor are searched as well, since any control can contain
      ' further editors.
      For Each oChild As Control In Control.Controls
        ' Example path: "frmKunde > ctlAdresse > lueLand".
        PruefeControl(oChild, Pfad & " > " & Bezeichnung(oChild), Befunde)
      Next
    End Sub

    ''' <summary>
    ''' Prüft, ob der aktuell eingetragene Wert in ein LookUp-Control sich mit der
    ''' Art der von ihm vorgegebenen Spalte vertragen kann und deswegen nicht zu
    ''' dem Fehler "Invalide...." führt.
    ''' </summary>
    ''' <param name="Editor">Zu prüfendes Control</param>
    ''' <param name="Pfad">Die Fundstelle</param>
    ''' <returns>Der Befund, Leertext, wenn er in Ordnung ist</returns>
    Private Shared Function PruefeLookUp(Editor As LookUpEditBase,
                                         Pfad As String) As String

      Dim oTabelle As DataTable = Nothing
      Try
        ' Cases that cannot be checked return "" and count as correct: no ValueMember, an empty
        ' value, a source that is not a DataTable or DataView, or an unknown column.
        Dim oProperties As RepositoryItemLookUpEditBase = Editor.Properties
        If oProperties Is Nothing Then Return ""
        If oProperties.ValueMember Is Nothing OrElse
           oProperties.ValueMember.Trim = "" Then Return ""
        Dim oWert = CType(Editor, BaseEdit).EditValue
        If oWert Is Nothing OrElse oWert Is DBNull.Value Then Return ""
        Dim oDatenquelle As Object = oProperties.DataSource
        If TypeOf oDatenquelle Is DataTable Then
          oTabelle = CType(oDatenquelle, DataTable)
        ElseIf TypeOf oDatenquelle Is DataView Then
          ' For a DataView the column type comes from the underlying table.
          oTabelle = CType(oDatenquelle, DataView).Table
        End If
        If oTabelle Is Nothing Then Return ""
        If Not oTabelle.Columns.Contains(oProperties.ValueMember) Then Return ""

        ' Zugrunde gelegter Datentyp
        Dim oArt As Type = oTabelle.Columns(oProperties.ValueMember).DataType

        ' Passt der Wert zum Feld?
        If oArt.IsInstanceOfType(oWert) Then Return ""

        ' Example: frmKunde > lueLand [LookUpEdit]: EditValue ist Int64 ("5"), Spalte "ID" ist
        ' Int32.
        Return Pfad & " [" & Editor.GetType.Name & "]: EditValue ist " &
          oWert.GetType.Name & " (""" & oWert.ToString & """), Spalte """ &
          oProperties.ValueMember & """ ist " & oArt.Name
      Catch ex As Exception
        ' An exception becomes a finding of its own, so one failing editor does not stop the scan
        ' of the others.
        Return Pfad & ": Prüfung nicht möglich (" & ex.Message & ")"
      End Try

    End Function

    ''' <summary>
    ''' Stellt den Paint-Api-Fehler von der Meldung auf das Auslösen einer Ausnahme um.
    ''' Der Fehler wird damit als Ausnahme geworfen statt als Meldungsfenster an den
    ''' Bildschirm; ausgelöst kann er weiterhin von einem Debugger gefangen werden
    ''' </summary>
    ''' <returns>
    ''' <c>true</c>, wenn umgestellt, <c>false</c> andernfalls
    ''' </returns>
    ''' <remarks>
    ''' Die Umstellung erfolgt per Reflexion über den internen Typ PaintApiTrace.
    ''' </remarks>
    ''' <example>AusnahmeStattMeldung()</example>
    Public Shared Function AusnahmeStattMeldung() As Boolean

      Try
        ' The internal type is located through the assembly of the public PaintApiDiagnosticsLevel
        ' type.
        Dim oAssembly = GetType(PaintApiDiagnosticsLevel).Assembly
        Dim oPaintApiTraceTyp = oAssembly.GetType(
          "DevExpress.Utils.Internal.PaintApiTrace")
        ' If the internal type or method does not exist, the method returns False and nothing is
        ' changed.
        If oPaintApiTraceTyp Is Nothing Then Return False
        Dim oSetLevel = oPaintApiTraceTyp.GetMethod("SetLevel",
          Reflection.BindingFlags.Static Or
          Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic)
        If oSetLevel Is Nothing Then Return False
        ' Nur die Variante mit zwei Parametern wird unterstützt
        If oSetLevel.GetParameters.Length <> 2 Then Return False
        ' SetLevel is static, so the target is Nothing. The arguments are level 2, cast to
        ' PaintApiDiagnosticsLevel, and Nothing.
        oSetLevel.Invoke(Nothing, New Object() {CType(2, PaintApiDiagnosticsLevel), Nothing})
      Catch ex As Exception
        Trace.WriteLine("[PaintApiDiagnose] Umstellung auf Ausnahme nicht möglich: " & ex.Message)
        Return False
      End Try

      Trace.WriteLine("[PaintApiDiagnose] Paint-API meldet ab jetzt per Ausnahme")
      Return True

    End Function

    ''' <summary>
    ''' Schaltet die <see cref="clsPaintApiListener"/>-Überwachung und den
    ''' <see cref="clsAusgabeFaenger"/> ab und gibt die Ressourcen frei. Nach dem Aufruf
    ''' von <see cref="Aktivieren"/> möglich
    ''' </summary>
    ''' <example>Deaktivieren()</example>
    Public Shared Sub Deaktivieren()
      ' Calling this while inactive does nothing.
      If _Listener Is Nothing Then Return
      Dim oSource = DevExpress.XtraPrinting.Tracer.GetSource(cTraceSourceName, SourceLevels.All)
      If oSource IsNot Nothing Then oSource.Listeners.Remove(_Listener)
      If _Timer IsNot Nothing Then
        _Timer.Stop()
        ' The handler is removed before disposing, so no Tick reaches a cleared state.
        RemoveHandler _Timer.Tick, AddressOf Timer_Tick
        _Timer.Dispose()
        _Timer = Nothing
      End If
      If _Faenger IsNot Nothing Then
        Trace.Listeners.Remove(_Faenger)
        _Faenger.Dispose()
        _Faenger = Nothing
      End If
      ' The listener is released last, so IsAktiv stays True until everything else is removed.
      _Listener.Dispose()
      _Listener = Nothing
      ' Written after clsAusgabeFaenger is removed, so this line is not caught again.
      Trace.WriteLine("[PaintApiDiagnose] ausgeschaltet")
    End Sub

#End Region

#Region "Private Klassen"

    ''' <summary>
    ''' Für diagnostische Belauschung der Meldung per Debug.Log
    ''' </summary>
    Private NotInheritable Class clsAusgabeFaenger
      Inherits TraceListener

      ''' <summary>
      ''' Zu belauschendes Textfragment. Ist es leer, wird jede Ausgabe belauscht
      ''' </summary>
      Private ReadOnly _Filter As String

      ''' <summary>
      ''' Halt des Debuggers bei erstem Vorkommen
      ''' </summary>
      Private ReadOnly _MitDebuggerHalt As Boolean

      ''' <summary>
      ''' Schutz gegen Rekursion, denn <see cref="Debugger.Log"/> kehrt ohne angehangenen
      ''' Debugger doch in die Trace-Ausgabe zurück, die den Filter trifft
      ''' </summary>
      <ThreadStatic>
      Private Shared _IsInMelde As Boolean

      ''' <summary>
      ''' Neuen Listener einrichten
      ''' </summary>
      ''' <param name="Filter">
      ''' Textfragment, das zur Beschränkung auf das Kernproblem geprüft wird; wenn
      ''' das strittige Textfragment enthalten ist, wird gemeldet. Leertext fängt alle
      ''' Hinweise ein
      ''' </param>
      ''' <param name="MitDebuggerHalt">Halt bei erstem Vorkommen des Filters</param>
      Public Sub New(Filter As String, MitDebuggerHalt As Boolean)
        ' Nothing and blanks become "", which means no filter: every output is reported.
        _Filter = If(Filter, "").Trim
        _MitDebuggerHalt = MitDebuggerHalt
      End Sub

      ''' <inheritdoc />
      Public Overrides Sub Write(message As String)
        Melde(message)
      End Sub

      ''' <inheritdoc />
      Public Overrides Sub WriteLine(message As String)
        Melde(message)
      End Sub

      ''' <summary>
      ''' Meldet die Ausgabe per <see cref="Debugger.Log"/> mit aktuellem Aufrufstapel,
      ''' wenn sie allen Filtern standhält
      ''' </summary>
      ''' <param name="Message">Der Text der Trace-Ausgabe</param>
      Private Sub Melde(Message As String)
        If Message Is Nothing Then Return
        ' Schutz gegen Loopback bei Debugger.Log ohne Debugger
        If _IsInMelde Then Return
        ' The match is a case-insensitive substring search.
        If _Filter <> "" AndAlso
          Message.IndexOf(_Filter, StringComparison.OrdinalIgnoreCase) < 0 Then Return
        ' Eigene Ausgaben nicht erneut melden
        If Message.StartsWith("[PaintApiDiagnose") Then Return

        ' Die gemeldete Ausgabe enthaelt den Aufrufstapel (unabhaengig vom Debugger,
        ' sonst fehlt er)
        _IsInMelde = True
        Try
          Debugger.Log(0, Nothing, "[PaintApiDiagnose/Ausgabe] " & Message &
                       Environment.NewLine & Environment.StackTrace &
                       Environment.NewLine)
        Finally
          ' Finally resets the flag even if Debugger.Log throws, so later outputs are not blocked.
          _IsInMelde = False
        End Try

        ' The break happens after the guard is reset, so output during the halt is reported
        ' normally.
        If _MitDebuggerHalt AndAlso Debugger.IsAttached Then Debugger.Break()
      End Sub

    End Class

    ''' <summary>
    ''' Für diagnostische Belauschung der Meldung per Trace-System
    ''' </summary>
    Private NotInheritable Class clsPaintApiListener
      Inherits TraceListener

      ''' <summary>
      ''' Zu belauschendes Textfragment. Ist es leer, wird jede Ausgabe belauscht
      ''' </summary>
      Private ReadOnly _Filter As String

      ''' <summary>
      ''' Halt des Debuggers bei erstem Vorkommen
      ''' </summary>
      Private ReadOnly _MitDebuggerHalt As Boolean

      ''' <summary>
      ''' Neuen Listener einrichten
      ''' </summary>
      ''' <param name="Filter">
      ''' Textfragment, das zur Beschränkung auf das Kernproblem geprüft wird; wenn
      ''' das strittige Textfragment enthalten ist, wird gemeldet. Leertext fängt alle
      ''' Hinweise ein
      ''' </param>
      ''' <param name="MitDebuggerHalt">Halt bei erstem Vorkommen des Filters</param>
      Public Sub New(Filter As String, MitDebuggerHalt As Boolean)
        _Filter = If(Filter, "").Trim
        _MitDebuggerHalt = MitDebuggerHalt
      End Sub

      ''' <inheritdoc />
      Public Overrides Sub Write(message As String)
      End Sub

      ''' <inheritdoc />
      Public Overrides Sub WriteLine(message As String)
        Melde(message)
      End Sub

      ''' <inheritdoc />
      Public Overrides Sub TraceEvent(eventCache As TraceEventCache,
          source As String, eventType As TraceEventType, id As Integer,
          message As String)
        ' Source and event type are part of the text, so the filter can also match on them.
        Melde(source & " " & eventType.ToString & ": " & id.ToString & " : " & message)
      End Sub

      ''' <summary>
      ''' Meldet den Text mit dem aktuellen Aufrufstapel, wenn er allen Filtern standhält
      ''' </summary>
      ''' <param name="Message">Der Text der Trace-Ausgabe</param>
      Private Sub Melde(Message As String)
        If Message Is Nothing Then Return
        If _Filter <> "" AndAlso
          Message.IndexOf(_Filter, StringComparison.OrdinalIgnoreCase) < 0 Then Return
        ' This output reaches clsAusgabeFaenger through Trace, which skips it because of the
        ' prefix.
        Trace.WriteLine("[PaintApiDiagnose] " & Message)
        Trace.WriteLine("[PaintApiDiagnose] " & Environment.StackTrace)

        If _MitDebuggerHalt AndAlso Debugger.IsAttached Then Debugger.Break()
      End Sub

    End Class

#End Region

  End Class
End Namespace
