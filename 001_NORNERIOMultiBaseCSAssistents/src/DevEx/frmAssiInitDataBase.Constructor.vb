Imports NORNERIO.Standard.Components.Konstanten
Imports NORNERIO.MultiBaseCS.Tables.clsTabTables
Imports NORNERIO.Standard.Controls.DevEx.MessageboxEx
Imports System.ComponentModel
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard

Namespace DevEx
Partial Public Class frmAssiInitDataBase
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    Sub New(Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _App = Application

        ' Init runs last, after InitializeComponent has created the controls and _App is set, so
        ' it may use both; calling it earlier would find them still Nothing.
        Init()
    End Sub
    ' Anwendung
    ''' <summary>
    ''' Created empty rather than Nothing, so it can be enumerated or added to before anything fills
    ''' it.
    ''' </summary>
    Private _DocumentPaths As New List(Of String)
    Private _Cnn_String As String = ""
    ''' <summary>
    ''' Keys are unique: Add with a key already present throws, while assigning through the indexer
    ''' overwrites the earlier value.
    ''' </summary>
    Private _UserIDZuordnung As New Dictionary(Of Integer, Integer)
    Private _AdminUserID As Integer = 1

    Private _InitialisierungLaeuft As Boolean = False

End Class
End Namespace
