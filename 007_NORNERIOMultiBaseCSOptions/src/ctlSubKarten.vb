' Wraps the map settings (a map directory, a subfolder-search flag, a map-parameter XML file and a
' save option) behind four properties and two events. Property setters and the constructor set the
' _NoToDo flag while they write the child controls, so the change handlers re-raise ValueChanged
' only for changes that do not come through those writes. CheckButtons ties the enabled state of
' the parameter-file inputs to the save option. The read button leaves the actual directory
' reading to whoever handles ReadMapDir.
Imports ComponentFactory.Krypton.Toolkit
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Public Class ctlSubKarten

#Region "Member"
  Public Event ValueChanged()
  Public Event ReadMapDir()
  ''' <summary>
  ''' Set to True only around programmatic writes; while it is True the change handlers skip
  ''' RaiseEvent ValueChanged, so loading values from outside is not reported back as a user edit.
  ''' </summary>
  Dim _NoToDo As Boolean = False
#End Region

#Region "Schnittstelle"
  Public Property MapDir() As String
    Get
      Return txtKartenverzeichnis.Value
    End Get
    Set(ByVal value As String)
      _NoToDo = True
      txtKartenverzeichnis.Value = value
      _NoToDo = False
    End Set
  End Property
  Public Property MapParamFile() As String
    Get
      Return txtKartenparameter.Value
    End Get
    Set(ByVal value As String)
      _NoToDo = True
      txtKartenparameter.Value = value
      _NoToDo = False
    End Set
  End Property
  Public Property IsReadMapSubDir() As Boolean
    Get
      Return chkSearchSubDir.Checked
    End Get
    Set(ByVal value As Boolean)
      _NoToDo = True
      chkSearchSubDir.Checked = value
      _NoToDo = False
    End Set
  End Property
  ''' <summary>
  ''' Holds the item key of the combo: 1 stores map parameters in the parameter file, 2 in the
  ''' current database.
  ''' </summary>
  Public Property SaveOptionMapParams() As Integer
    Get
      SaveOptionMapParams = cboSpeicheroption.Value
    End Get
    Set(ByVal value As Integer)
      _NoToDo = True
      cboSpeicheroption.Value = value
      _NoToDo = False
      ' Refreshes the enabled state directly, whether or not the combo's change handler ran for
      ' this assignment.
      CheckButtons()
    End Set
  End Property
#End Region

#Region " Resize "
  Private Sub ctlSubKarten_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    Try
      ' Stretches each input so its right edge meets the control's right edge; for example, Width
      ' 400 with Left 120 gives a width of 280.
      Me.txtKartenparameter.Width = Me.Width - Me.txtKartenparameter.Left
      Me.cboSpeicheroption.Width = Me.Width - Me.cboSpeicheroption.Left
      Me.txtKartenverzeichnis.Width = Me.Width - Me.txtKartenverzeichnis.Left
    Catch ex As Exception
      MessageBox.Show("Es ist eine Ausnahme aufgetreten." & vbNewLine & vbNewLine & _
        "In Prozedur:" & vbTab & "ctlSubKarten_Resize" & vbNewLine & _
        "Beschreibung:" & vbTab & "" & ex.Message, _
        "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Try
  End Sub
#End Region

#Region " Dialogs "
  Private Sub txtKartenverzeichnis_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Global.NORNERIO.Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String) Handles txtKartenverzeichnis.FileDialog
    ' The handler configures the dialog through the ByRef arguments; Cancel False lets it open,
    ' and the current value is passed as FileName.
    Cancel = False
    FileName = txtKartenverzeichnis.Value
    DialogType = NORNERIO.Standard.Controls.Eingabe.eDialogType.FolderDialog
    Title = "Karten-Verzeichnis wählen..."
  End Sub
  Private Sub txtKartenparameter_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Global.NORNERIO.Standard.Controls.Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef FileName As String) Handles txtKartenparameter.FileDialog
    Cancel = False
    FileName = txtKartenparameter.Value
    DialogType = NORNERIO.Standard.Controls.Eingabe.eDialogType.OpenDialog
    Title = "Karten-Parameter-Datei wählen..."
    ' There is a single filter entry, so FilterIndex 1 selects it.
    FileFilter = "XML-Dateien (*.xml)|*.xml"
    FilterIndex = 1
  End Sub
#End Region

#Region "Constructor"
  Public Sub New()

    Try
      ' Dieser Aufruf ist für den Designer erforderlich.
      InitializeComponent()

      ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
      _NoToDo = True
      With Me.cboSpeicheroption
        .Clear()
        .AddItem(1, "In Karten-Parameter-Datei")
        .AddItem(2, "In der aktuellen Datenbank")
        ' Defaults to the database option, so the parameter-file inputs start disabled once
        ' CheckButtons runs below.
        .Value = 2
      End With
      _NoToDo = False
      CheckButtons()
    Catch ex As Exception
    End Try
  End Sub
#End Region

#Region " Update / Display "
  Private Sub CheckButtons()
    ' Only option 1 needs a file path; any other value, including 2, disables the label and the
    ' text box.
    If Me.cboSpeicheroption.Value = 1 Then
      Me.lblPathXML.Enabled = True
      Me.txtKartenparameter.Enabled = True
    Else
      Me.lblPathXML.Enabled = False
      Me.txtKartenparameter.Enabled = False
    End If
  End Sub
  Private Sub ControlValueChanged() Handles txtKartenparameter.ValueChanged, cboSpeicheroption.ValueChanged, txtKartenverzeichnis.ValueChanged
    If Not _NoToDo Then
      RaiseEvent ValueChanged()
    End If
    ' Runs even while _NoToDo is set, so the enabled state always matches the current option.
    CheckButtons()
  End Sub
  ''' <summary>
  ''' Uses the same suppression rule as ControlValueChanged, but the checkbox does not affect the
  ''' enabled state, so CheckButtons is not called.
  ''' </summary>
  Private Sub chkSearchSubDir_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSearchSubDir.CheckedChanged
    If Not _NoToDo Then
      RaiseEvent ValueChanged()
    End If
  End Sub
#End Region

#Region " User-Actions "
  Private Sub cmdReadMapDir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdReadMapDir.Click
    Try
      Me.cmdReadMapDir.Enabled = False
      ' Lets the disabled button repaint before the ReadMapDir listeners run synchronously; while
      ' disabled, the button cannot be clicked a second time.
      Application.DoEvents()
      RaiseEvent ReadMapDir()
    Catch ex As Exception
      MessageBox.Show("Es ist eine Ausnahme aufgetreten." & vbNewLine & vbNewLine & _
        "In Prozedur:" & vbTab & "cmdReadMapDir_Click" & vbNewLine & _
        "Beschreibung:" & vbTab & "" & ex.Message, _
        "MultiBaseCS - Ausnahme", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    Finally
      ' Re-enables the button in Finally so it comes back even when a listener throws.
      Me.cmdReadMapDir.Enabled = True
    End Try
  End Sub
#End Region


End Class
