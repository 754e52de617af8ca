Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports ComponentFactory.Krypton.Toolkit

Public Class frmReferenzCheckChildArtenEditArt
    ' Public = Schnittstelle; Änderung des Namens erfordert immer ein Update der Benutzerdokumenation

#Region "Declarations"

    Private Const cRegistryName As String = "Forms.frmReferenzCheckChildArtenEditArt"

    Private _RefEditor As clsReferenzEditor = Nothing

#End Region

#Region "Public Properties"

    ' Public = Schnittstelle; Änderung des Namens erfordert immer ein Update der Benutzerdokumenation
    Public Property ID_ArtenTyp() As Integer
        Get
            ' Return Nothing in an Integer property yields 0, so an empty or non-numeric selection
            ' reads back as 0.
            If Not clsGlobalFunctions.IsNumber(txtArtenTyp.Value) Then Return Nothing

            Return CType(txtArtenTyp.Value, Integer)
        End Get
        Set(ByVal value As Integer)
            txtArtenTyp.Value = CType(value, String)
        End Set
    End Property

    ' Public = Schnittstelle; Änderung des Namens erfordert immer ein Update der Benutzerdokumenation
    Public Property Art_Deutsch() As String
        Get
            ' The value is trimmed on both read and write, so leading and trailing blanks are
            ' never kept.
            Return txtArtDeutsch.Value.Trim
        End Get
        Set(ByVal value As String)
            ' The setter calls Trim, so Nothing throws; callers must pass a string, even an empty
            ' one.
            txtArtDeutsch.Value = value.Trim
        End Set
    End Property

    ' Public = Schnittstelle; Änderung des Namens erfordert immer ein Update der Benutzerdokumenation
    Public Property Art_Wissenschaftlich() As String
        Get
            Return txtArtWissenschaftlich.Value.Trim
        End Get
        Set(ByVal value As String)
            txtArtWissenschaftlich.Value = value.Trim
        End Set
    End Property

    ' Public = Schnittstelle; Änderung des Namens erfordert immer ein Update der Benutzerdokumenation
    Public Property Autor() As String
        Get
            Return txtAutor.Value.Trim
        End Get
        Set(ByVal value As String)
            txtAutor.Value = value.Trim
        End Set
    End Property

    ' Public = Schnittstelle; Änderung des Namens erfordert immer ein Update der Benutzerdokumenation
    <System.ComponentModel.Browsable(False)> Public Property Application() As clsApplication = Nothing

    ' Public = Schnittstelle; Änderung des Namens erfordert immer ein Update der Benutzerdokumenation
    <System.ComponentModel.Browsable(False)> Public Property ReferenzEditor() As clsReferenzEditor
        Get
            Return _RefEditor
        End Get
        Set(ByVal value As clsReferenzEditor)
            _RefEditor = value
            ' Setting the editor reloads the taxon type list from it at once, so it must not be
            ' Nothing here.
            InitControl()
        End Set
    End Property

#End Region

#Region "Control"

    Private Sub InitControl()
        FillCombos()
    End Sub

    Public Sub FillCombos()    ' Public = Schnittstelle; Änderung des Namens erfordert immer ein Update der Benutzerdokumenation
        Dim doNotUseColumns As New List(Of String)

        doNotUseColumns.Clear()
        doNotUseColumns.Add("Artentyp")

        With txtArtenTyp
            ' This overrides the one-column type set in the designer.
            .Type = FilterTextBox.eType.DropDown
            .OwnerForm = Me.ParentForm
            ' The list shows the "Artentyp" column and stores "ID_Artentyp" as the value;
            ' "Artentyp" is passed as a column not to use.
            .AddDataTable(ReferenzEditor.Arten_GetArtenTypData(), "Artentyp", "ID_Artentyp", doNotUseColumns)
            .SortedColumn = "ID_Sort"
            .IsShowAllIfOnlyOneLeft = True
            .Refresh()
        End With
    End Sub

#End Region

#Region "Form Footer Events"

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        ' DialogResult is set before closing so the caller's ShowDialog returns Cancel.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
