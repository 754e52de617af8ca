' Dialog for editing one species entry, with a species-type list and German name, scientific name
' and author fields. Its properties read and write the values of the input controls. Assigning
' ReferenzEditor fills the species-type list from that editor's data, so it must be set before the
' list has entries. The footer buttons set the dialog result and close the form.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Public Class frmReferenzCheckChildArtenEditArt

    ' Registry
    '------------
    Private Const cRegistryName As String = "Forms.frmReferenzCheckChildArtenEditArt"

#Region "Properties"

    Private _RefEditor As clsReferenzEditor = Nothing

    Public Property ID_ArtenTyp() As Integer
        Get
            ' A blank or non-numeric value yields 0 instead of letting CInt throw.
            If Not IsNumber(txtArtenTyp.Value) Then Return 0
            Return CInt(txtArtenTyp.Value)
        End Get
        Set(value As Integer)
            txtArtenTyp.Value = CStr(value)
        End Set
    End Property

    ''' <summary>
    ''' Getter and setter both trim, so surrounding spaces never reach the caller.
    ''' </summary>
    Public Property Art_Deutsch() As String
        Get
            Return txtArtDeutsch.Value.Trim
        End Get
        Set(ByVal Value As String)
            txtArtDeutsch.Value = Value.Trim
        End Set
    End Property

    Public Property Art_Wissenschaftlich() As String
        Get
            Return txtArtWissenschaftlich.Value.Trim
        End Get
        Set(value As String)
            txtArtWissenschaftlich.Value = value.Trim
        End Set
    End Property

    Public Property Autor() As String
        Get
            Return txtAutor.Value.Trim
        End Get
        Set(ByVal Value As String)
            txtAutor.Value = Value.Trim
        End Set
    End Property

    <ComponentModel.Browsable(False)>
    Public Property Application As clsApplication = Nothing

    <ComponentModel.Browsable(False)>
    Public Property ReferenzEditor() As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(ByVal value As clsReferenzEditor)
            ' The field is stored before InitControl because FillCombos reads it through
            ' ReferenzEditor.
            _RefEditor = value
            InitControl()
        End Set
    End Property

#End Region

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    Private Sub InitControl()
        FillCombos()
    End Sub

    Public Sub FillCombos()
        Dim strFilter As New List(Of String)
        strFilter.Clear()
        strFilter.Add("Artentyp")
        With txtArtenTyp
            .Type = FilterTextBox.eType.Liste
            .OwnerForm = ParentForm

            ' The key column is "ID_Artentyp", the shown column is "Artentyp", and the filter list
            ' names only "Artentyp".
            .AddDataTable(ReferenzEditor.Arten_GetArtenTypData(), "Artentyp",
                          "ID_Artentyp", strFilter)

            ' The sort column is set before Refresh so the list is drawn in that order.
            .SortedColumn = "ID_Sort"
            .Refresh()
        End With
    End Sub

#Region "FormFooter"

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' DialogResult is set before Close so a caller of ShowDialog receives OK.
    ''' </summary>
    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        DialogResult = DialogResult.OK
        Close()
    End Sub

#End Region

End Class
End Namespace
