' Shows and edits the Bemerkung text of a clsBeobachtung in the txtBemerkung editor. RefreshData
' loads that text into the editor through Wert, and WriteDataToBeobachtung copies the editor text
' back, so Beobachtung must be set before either call does anything. Text set through Wert raises
' no ValueChanged, while user edits raise it with the text that was there before the edit.
Imports System.ComponentModel
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.XtraEditors.Controls


Namespace DevEx
Public Class Beobachtung_Bemerkungen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    Private _App As clsApplication = Nothing
    <Browsable(False)>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set
            _App = Value
        End Set
    End Property

    Private _Beobachtung As clsBeobachtung = Nothing
    <Browsable(False)>
    Public Property Beobachtung As clsBeobachtung
        Get
            Return _Beobachtung
        End Get
        Set
            _Beobachtung = Value
        End Set
    End Property

    Private _IsReadOnly As Boolean = False
    Private _IsLoading As Boolean = False
    ''' <summary>
    ''' Holds the text from the last load or the last user edit, so ValueChanged can report the
    ''' previous value.
    ''' </summary>
    Private _LetzterWert As String = ""

    Public Property Wert As String
        Get
            Return txtBemerkung.Text
        End Get
        Set(value As String)
            ' While this flag is set, the EditValueChanged handler returns early, so loading text
            ' raises no ValueChanged. Finally clears the flag even if the assignment throws.
            _IsLoading = True
            Try
                txtBemerkung.Text = value
                _LetzterWert = txtBemerkung.Text
            Finally
                _IsLoading = False
            End Try
        End Set
    End Property

    Public Property IsReadOnly As Boolean
        Get
            Return _IsReadOnly
        End Get
        Set(value As Boolean)
            _IsReadOnly = value

            txtBemerkung.Properties.ReadOnly = value
        End Set
    End Property


    <Browsable(False)>
    Public ReadOnly Property Mindesthoehe As Integer
        Get
            ' For example, a Font.Height of 13 gives 13 * 4 + 24 = 76 pixels.
            Return Font.Height * 4 + 24
        End Get
    End Property

    Public Sub RefreshData()
        ' With no Beobachtung, the editor is emptied instead of keeping the previous text.
        If _Beobachtung Is Nothing Then
            ClearForm()
            Return
        End If

        Wert = _Beobachtung.Bemerkung
    End Sub

    Public Function WriteDataToBeobachtung() As Boolean
        ' False tells the caller that nothing was written.
        If _Beobachtung Is Nothing Then Return False

        _Beobachtung.Bemerkung = Wert

        Return True
    End Function

    Public Sub ClearForm()
        Wert = ""
    End Sub

    Public Sub SetBorderColor(oFarbe As Color?)
        If oFarbe IsNot Nothing Then
            txtBemerkung.Properties.BorderStyle = BorderStyles.Simple
            txtBemerkung.Properties.Appearance.BorderColor = oFarbe.Value
            txtBemerkung.Properties.Appearance.Options.UseBorderColor = True
        Else
            ' Nothing switches back to no border and stops using the custom border colour.
            txtBemerkung.Properties.BorderStyle = BorderStyles.NoBorder
            txtBemerkung.Properties.Appearance.Options.UseBorderColor = False
        End If
    End Sub


    Public Event ValueChanged(Sender As Object, LastValue As String)

    Private Sub txtBemerkung_EditValueChanged(sender As Object, e As EventArgs) Handles txtBemerkung.EditValueChanged
        If _IsLoading Then Return

        ' The old value is captured before it is overwritten, so the event reports the text as it
        ' was before this edit.
        Dim oLastValue = _LetzterWert

        _LetzterWert = txtBemerkung.Text

        RaiseEvent ValueChanged(Me, oLastValue)
    End Sub
End Class
End Namespace
