Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Controls.Map

Partial Public Class frmEditGruppenbeobachtung
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'WICHTIG: Dieser Code wird auch in 'Beobachtung_Neu', 'Beobachtung_Edit', 'Gruppe_Neu'und 'Gruppe_Neu' verwendet!
#Region "Declarations des Formulares"
    ''' <summary>
    ''' Every instance starts not initialised, editable, unlocked and not write-protected. These
    ''' values hold until code in the form sets the flags.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _CanEditBeobachtung As Boolean = True
    Private _IsLocked As Boolean = False
    Private _IsWriteProtected As Boolean = False

    ''' <summary>
    ''' Each form instance creates its own menu as a field initialiser, so the menu exists before
    ''' the constructor body runs. WithEvents lets Handles clauses elsewhere in this partial class
    ''' bind to its events.
    ''' </summary>
    Private WithEvents _ContextMenu_Allgemein As New System.Windows.Forms.ContextMenuStrip
    ' set aside: repeats the public property of the same name (frmEditGruppenbeobachtung.Properties.vb):     Private GUID_Daten As String = ""
    ' set aside: repeats the public property of the same name (frmEditGruppenbeobachtung.Properties.vb):     Private New_ID_Gruppe As Long = 0
    ' set aside: repeats the public property of the same name (frmEditGruppenbeobachtung.Properties.vb):     Private New_ID_SpezielleGruppe As Long = 0
    ' set aside: repeats the public property of the same name (frmEditGruppenbeobachtung.Properties.vb):     Private New_ID_Kategorie As Long = 0
    ' set aside: repeats the public property of the same name (frmEditGruppenbeobachtung.Properties.vb):     Private New_ID_Art As Long = 0
#End Region

#Region "Controls"
#End Region

#Region "Initialisation des Formulares"
    ''' <summary>
    ''' FormFooter stays Nothing until InitializeComponent assigns it, so the tooltip call has to
    ''' remain after that call or it fails with a NullReferenceException. The "Strg + S" text only
    ''' labels the OK button; it does not register the shortcut.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        FormFooter.SetTooltip_OK("Strg + S")
    End Sub

#End Region

End Class
