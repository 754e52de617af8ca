' An options page for accessibility. LoadData copies the tab-through-all-columns flag from the
' application options into the checkbox and shows whether Windows reports an active screen reader.
' Toggling the checkbox records a change. Store writes the flag back, persists and applies it, and
' then clears the change marker. Both methods do nothing without an application object.
Namespace DevEx
Public Class ctlBarrierefreiheit

#Region "Variablen"
#End Region   ' Variablen

#Region "Konstruktor"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Public Sub New(Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

    End Sub

#End Region   ' Konstruktor

#Region "Properties"

    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Barrierefreiheit"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol As NORNERIO.Standard.RessourcenFiles.eIcons32
        Get
            Return NORNERIO.Standard.RessourcenFiles.eIcons32.OptionenBarrierefreiheit
        End Get
    End Property

    Public Overrides ReadOnly Property SymbolKlein As NORNERIO.Standard.RessourcenFiles.eIcons16
        Get
            Return NORNERIO.Standard.RessourcenFiles.eIcons16.OptionenBarrierefreiheit
        End Get
    End Property

#End Region   ' Properties

#Region "Methoden"

    Public Overrides Sub LoadData()
        If App Is Nothing Then Exit Sub
        ' Laedt stays raised only while the controls are filled. Setting Checked here can itself
        ' raise CheckedChanged.
        Laedt = True

        chkTabulatorAlleSpalten.Checked = App.Optionen.Options.IsTabulatorAlleSpalten
        ' The screen reader state is read once per load. The label does not follow later changes
        ' until LoadData runs again.
        ZeigeSprachausgabestand()

        Laedt = False
    End Sub

    Public Overrides Sub Store()
        If App Is Nothing Then Exit Sub
        ' Nothing is written unless a change was recorded since the last store.
        If Not HasChanged Then Exit Sub

        App.Optionen.Options.IsTabulatorAlleSpalten = chkTabulatorAlleSpalten.Checked

        ' The value is written first, then persisted, then applied. Finally the change marker is
        ' cleared, so a repeated Store without edits exits early.
        App.Optionen.Options.Store()

        App.Optionen.Options.UebernehmeTabulatorEinstellung()

        VergissAenderung()
    End Sub

    ''' <summary>
    ''' Zeigt an, ob Windows zurzeit eine Sprachausgabe führt.
    ''' </summary>
    Private Sub ZeigeSprachausgabestand()
        If NORNERIO.MultiBaseCS.BaseClasses.clsGlobalFunctions.IstSprachausgabeAktiv() Then
            lblSprachausgabe.Text = "Windows meldet zurzeit eine laufende Sprachausgabe."
        Else
            lblSprachausgabe.Text = "Windows meldet zurzeit keine laufende Sprachausgabe."
        End If
    End Sub

    ''' <summary>
    ''' Synonyme der Suchfunktion.
    ''' </summary>
    Protected Overrides Function Synonyme() As Dictionary(Of String, String)
        ' Dictionary.Add throws if the base dictionary already holds this key.
        Synonyme = MyBase.Synonyme()

        Synonyme.Add("chkTabulatorAlleSpalten", "Screenreader Sprachausgabe NVDA JAWS Vorleser Tastatur Tabsprung Barrierefreiheit Accessibility Zugänglichkeit")

    End Function

#End Region   ' Methoden

#Region "Event code/methods"

    Private Sub chkTabulatorAlleSpalten_CheckedChanged(sender As Object, e As EventArgs) Handles chkTabulatorAlleSpalten.CheckedChanged
        ' Every toggle is recorded, including one caused by LoadData.
        MerkeAenderung()
    End Sub

#End Region   ' Event code/methods
End Class
End Namespace
