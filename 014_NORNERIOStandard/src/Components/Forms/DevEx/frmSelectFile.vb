' A dialog in which the user picks one file through an input control and confirms with OK or
' Cancel. The public properties pass through to the form's title bar, a caption text, the form
' height and the input control's value. When the input control raises its FileDialog event, the
' handler fills in its request from the form's title, filter and current file name. The footer
' buttons set DialogResult, then close the form.
#Region "Option(s)"

Option Explicit On
Option Infer On
Option Strict On
Option Compare Binary

#End Region ' Option(s)

#Region "Import(s)"

Imports NORNERIO.Standard.Controls.DevEx

#End Region ' Import(s)

Namespace Components.Forms.DevEx

    ''' <summary>
    ''' Dialogfeld zum Auswählen einer Datei.
    ''' </summary>
    Public Class frmSelectFile

#Region "Konstruktor(en)"

        ''' <summary>
        ''' Erzeugt einen neuen <see cref="frmSelectFile">frmSelectFile</see>.
        ''' </summary>
        Public Sub New()

            InitializeComponent()

            ' Cleared so that no caption shows above the input until Caption is assigned.
            txtCaption.Text = ""
        End Sub

#End Region ' Konstruktor(en)

#Region "Member"

        ''' <summary>
        ''' Titel des Dialogs in der Titelleiste.
        ''' </summary>
        Public Property Title() As String
            Get
                Return Text
            End Get
            Set(ByVal Value As String)
                Text = Value
            End Set
        End Property

        ''' <summary>
        ''' Ausgabetext über der Eingabezeile.
        ''' </summary>
        Public Property Caption() As String
            Get
                Return txtCaption.Text
            End Get
            Set(ByVal Value As String)
                txtCaption.Text = Value
            End Set
        End Property

        ''' <summary>
        ''' Höhe des Dialogfenster.
        ''' </summary>
        Public Property FormHeight() As Integer
            Get
                Return Height
            End Get
            Set(ByVal Value As Integer)
                ' Builds a new Size from the current Width, so only the height changes.
                Size = New Drawing.Size(Width, Value)
            End Set
        End Property

        ''' <summary>
        ''' Filter der dialogfeldgesteuerten Eingabe.
        ''' </summary>
        Public Property FileFilter() As String = "Alle Dateien|*.*"

        ''' <summary>
        ''' Ausgewählte Datei.
        ''' </summary>
        Public Property FileName() As String
            Get
                ' The file name lives only in the input control, so a preset value shows in the
                ' field and an edited one is read back here.
                Return txtFile.Value
            End Get
            Set(ByVal Value As String)
                txtFile.Value = Value
            End Set
        End Property

#End Region ' Member

#Region "Control-Ereignishandler"

        ''' <summary>
        ''' The arguments are ByRef, so assigning them sets up the dialog that txtFile opens.
        ''' </summary>
        Private Sub txtFile_FileDialog(ByRef Cancel As Boolean, ByRef DialogType As Eingabe.eDialogType, ByRef Title As String, ByRef FileFilter As String, ByRef FilterIndex As Integer, ByRef sFileName As String, ByRef OverwritePromt As Boolean) Handles txtFile.FileDialog
            Cancel = False
            DialogType = Eingabe.eDialogType.OpenFileDialog
            Title = Me.Title
            FileFilter = Me.FileFilter
            ' Passes the current field value as the dialog's starting file name.
            sFileName = FileName()
        End Sub

        Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
            ' Set before Close so the caller of ShowDialog can read which button ended the dialog.
            DialogResult = System.Windows.Forms.DialogResult.Cancel
            Close()
        End Sub

        Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        End Sub

#End Region ' Control-Ereignishandler

    End Class

End Namespace
