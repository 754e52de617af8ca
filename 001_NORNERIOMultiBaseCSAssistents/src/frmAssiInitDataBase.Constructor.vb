' Builds the database setup assistant form. The constructor creates the designer controls, stores
' the passed application object in _App and only then calls Init, so Init runs with both already
' in place.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard
Imports NORNERIO.MultiBaseCS.Tables
Imports DevExpress.XtraEditors.Filtering.Templates
Imports NORNERIO.Standard.Backup
Imports NORNERIO.Standard.Components
Imports System.Runtime
Imports NORNERIO.Standard.BaseClasses.tools
Imports NORNERIO.Standard.BaseClasses

Partial Public Class frmAssiInitDataBase
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    ''' <summary>
    ''' Declared WithEvents so that handlers can attach to these panels through Handles clauses.
    ''' </summary>
    Private WithEvents panSummaryDB As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents panOptionen As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents panResult As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents panSelectDataBase As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Private WithEvents panSummary As ComponentFactory.Krypton.Toolkit.KryptonPanel

    ''' <summary>
    ''' Created as an empty list at construction, so paths can be added without first checking for
    ''' Nothing.
    ''' </summary>
    Private _DocumentPaths As New List(Of String)

    Private _Cnn_String As String = ""



    Public Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application

        ' Must stay after InitializeComponent and the _App assignment.
        Init()


    End Sub

End Class
