' A wizard dialog that collects settings for archiving a location: a name, a reason, a start date
' and two option choices. These are read back through properties once the dialog closes. The
' constructor keeps the application object, defaults the date to today and builds the page order.
' Setting HasChilds rebuilds that order. Finish closes the dialog with OK and Cancel closes it
' with Cancel.
Namespace DevEx

Public Class frmAssiArchiveOrt

    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing

    Public Sub New(ByVal Application As NORNERIO.MultiBaseCS.BaseClasses.clsApplication)
        MyBase.New()
        InitializeComponent()
        _App = Application
        InitForm()
    End Sub

    Private Sub InitForm()
        txtArchiviertAb.EditValue = Now.Date
        RefreshDesign()
    End Sub

    Private Sub RefreshDesign()
        ' The sequence is cleared on every call, so switching HasChilds back and forth starts from
        ' a clean order; without children, Page_Objekte is set as the page after Page_Data.
        WizardControl.SeitenfolgeLeeren()
        If (Not HasChilds) Then
            WizardControl.FolgeseiteSetzen(Page_Data, Page_Objekte)
        End If
    End Sub

    ''' <summary>
    ''' Defaults to True, so the page jump is set only after a caller assigns False.
    ''' </summary>
    Private _HasChilds As Boolean = True
    Public Property HasChilds As Boolean
        Get
            Return _HasChilds
        End Get
        Set(value As Boolean)
            _HasChilds = value
            RefreshDesign()
        End Set
    End Property

    Public ReadOnly Property IsArchiveChilds As Boolean
        Get
            If (optChildsArchive.Checked) Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property IsMoveObjectsToArchive As Boolean
        Get
            If (optObjectsOnArchiv.Checked) Then Return True
            Return False
        End Get
    End Property

    Public Property Ortsbezeichnung As String
        Get
            ' Both getter and setter trim, so surrounding spaces never reach the caller.
            Return txtOrtsbezeichnung.Value.Trim()
        End Get
        Set(value As String)
            txtOrtsbezeichnung.Value = value.Trim()
        End Set
    End Property

    Public ReadOnly Property GrundArchivierung As String
        Get
            Return txtDescription.Value.Trim()
        End Get
    End Property

    Public ReadOnly Property DatumArchivierungAb As Nullable(Of DateTime)
        Get
            ' An empty editor or a non-date value yields Nothing; a date with a time, such as
            ' 14:30, is cut back to midnight of that day.
            If (TypeOf txtArchiviertAb.EditValue Is DateTime) Then
                Return CDate(txtArchiviertAb.EditValue).Date
            End If
            Return Nothing
        End Get
    End Property

    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

End Class
End Namespace
