' A user control edits map settings: a map directory, a map parameter file, whether subdirectories
' are searched, and where map parameters are stored. Each property reads or writes its input
' control directly. The setters raise _NoToDo around the write, so the change handlers raise
' ValueChanged only for edits that don't come from code. CheckButtons keeps the parameter file
' field editable and browsable only while storage option 1 is selected. The ReadMapDir event is
' raised from the button and leaves the actual reading to the container.
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.Controls

Public Class ctlSubKarten

#Region "Eigene Events"

    Public Event ValueChanged()
    Public Event ReadMapDir()

#End Region

#Region "Eigene Eigenschaften"

    ' Karten-Verzeichnis
    Public Property MapDir() As String
        Get
            MapDir = txtKartenverzeichnis.Value
        End Get
        Set(ByVal value As String)
            ' The change handler still runs during the write but skips ValueChanged while this
            ' flag is set.
            _NoToDo = True
            txtKartenverzeichnis.Value = value
            _NoToDo = False
        End Set
    End Property

    ' Karten-Parameter-Datei
    Public Property MapParamFile() As String
        Get
            MapParamFile = txtKartenparameter.Value
        End Get
        Set(ByVal Value As String)
            _NoToDo = True
            txtKartenparameter.Value = Value
            _NoToDo = False
        End Set
    End Property

    Public Property IsReadMapSubDir() As Boolean
        Get
            IsReadMapSubDir = chkSearchSubDir.Checked
        End Get
        Set(ByVal value As Boolean)
            _NoToDo = True
            chkSearchSubDir.Checked = value
            _NoToDo = False
        End Set
    End Property

    ' Speicheroption Karten-Parameter
    Public Property SaveOptionMapParams() As Integer
        Get
            ' The constructor fills the combo with the keys 1 (parameter file) and 2 (current
            ' database), so the result is normally 1 or 2.
            SaveOptionMapParams = CInt(cboSpeicheroption.Value)
        End Get
        Set(ByVal Value As Integer)
            _NoToDo = True
            cboSpeicheroption.Value = CStr(Value)
            _NoToDo = False

            ' CheckButtons is called here so the parameter field's read-only and button state
            ' match the new option.
            Call CheckButtons()
        End Set
    End Property

#End Region

#Region "Eigene Ereignisse"


    ''' <summary>
    ''' Stretches the three input fields to the control's right edge while keeping their left
    ''' positions.
    ''' </summary>
    Private Sub ctlSubKarten_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        txtKartenparameter.Width = Me.Width - txtKartenparameter.Left
        cboSpeicheroption.Width = Me.Width - cboSpeicheroption.Left
        txtKartenverzeichnis.Width = Me.Width - txtKartenverzeichnis.Left

    End Sub

#End Region

#Region "Eigene Methoden"

    Public Sub New()

        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()

        ' Initialisieren
        _NoToDo = True

        With cboSpeicheroption

            .Clear()
            .AddItem(1, "In Karten-Parameter-Datei", "", Nothing)
            .AddItem(2, "In der aktuellen Datenbank", "", Nothing)

            ' Option 2 is the default, so the first CheckButtons call leaves the parameter file
            ' field read-only with its button disabled.
            .Value = CStr(2)

        End With

        _NoToDo = False

        ' Schaltflächen setzen
        Call CheckButtons()

    End Sub

    ''' <summary>
    ''' Sets up a folder browser that starts from the current directory value.
    ''' </summary>
    Private Sub txtKartenverzeichnis_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtKartenverzeichnis.FileDialog

        Cancel = False
        FileName = txtKartenverzeichnis.Value
        DialogType = Eingabe.eDialogType.FolderBrowserDialog
        Title = "Karten-Verzeichnis wählen..."

    End Sub

    Private Sub txtKartenparameter_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String, ByRef OverwritePromt As Boolean) Handles txtKartenparameter.FileDialog

        Cancel = False
        FileName = txtKartenparameter.Value
        DialogType = Eingabe.eDialogType.OpenFileDialog
        Title = "Karten-Parameter-Datei wählen..."
        FileFilter = "XML-Dateien (*.xml)|*.xml"
        FilterIndex = 1

    End Sub

    ''' <summary>
    ''' With option 1, IsReadOnly becomes False and the button is enabled; with option 2, the field
    ''' is read-only and the button is disabled.
    ''' </summary>
    Private Sub CheckButtons()

        ' Schaltflächen abhängig von der Speicheroption freischalten
        txtKartenparameter.IsReadOnly = Not (CDbl(cboSpeicheroption.Value) = 1)
        txtKartenparameter.IsButtonEnabled = (CDbl(cboSpeicheroption.Value) = 1)

    End Sub

    ''' <summary>
    ''' The three inputs share this handler, and CheckButtons runs even while _NoToDo is set.
    ''' </summary>
    Private Sub ControlValueChanged() Handles cboSpeicheroption.ValueChanged, txtKartenparameter.ValueChanged, txtKartenverzeichnis.ValueChanged

        If _NoToDo = False Then
            RaiseEvent ValueChanged()
        End If

        CheckButtons()

    End Sub

    Private Sub chkSearchSubDir_CheckedChanged(sender As Object, e As EventArgs) Handles chkSearchSubDir.CheckedChanged
        If _NoToDo = False Then
            RaiseEvent ValueChanged()
        End If
    End Sub

    Private Sub cmdReadMapDir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReadMapDir.Click

        ' DoEvents lets the button repaint as disabled before the event handlers run; the Finally
        ' block re-enables it even if a handler throws.
        cmdReadMapDir.Enabled = False
        Call Application.DoEvents()

        Try
            RaiseEvent ReadMapDir()
        Finally
            cmdReadMapDir.Enabled = True
        End Try

    End Sub

#End Region

#Region "Eigene Daten"

    ''' <summary>
    ''' True while code rather than the user is changing a value; the change handlers check it to
    ''' skip ValueChanged.
    ''' </summary>
    Private _NoToDo As Boolean = False

#End Region

End Class
