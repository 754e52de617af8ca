' Dialog that gathers the name, data type and size for a new shapefile attribute field. The
' constructor fills the type list, the Shown handler selects String, and the type-change handler
' blanks and locks the size box for numeric types or presets 255 for strings. The caller reads
' FieldName, FieldType and FieldSize after the footer's OK or Cancel has set DialogResult and
' closed the form.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls

Public Class frmCreateShapeField

#Region "Properties"

    Public ReadOnly Property FieldName() As String
        Get
            ' Surrounding whitespace is dropped, so "  Roads " yields "Roads".
            Return Me.txtFieldName.Value.Trim()
        End Get
    End Property

    Public ReadOnly Property FieldSize() As Integer
        Get
            ' Integer and Double report size 0 whatever the size box holds.
            Select Case Me.FieldType
                Case DotSpatial.Data.FieldDataType.Integer, DotSpatial.Data.FieldDataType.Double
                    Return 0
                Case Else
                    ' Non-numeric text falls back to 255 and larger numbers are capped, so "300"
                    ' gives 255 while "40" gives 40.
                    If clsGlobalFunctions.IsNumber(txtFieldSize.Value) Then
                        If CInt(txtFieldSize.Value) > 255 Then
                            Return 255
                        Else
                            Return CInt(txtFieldSize.Value)
                        End If
                    Else
                        Return 255
                    End If
            End Select
        End Get
    End Property

    Public ReadOnly Property FieldType() As DotSpatial.Data.FieldDataType
        Get
            ' The constructor stores each item's value as a FieldDataType member, so the combo's
            ' value converts back to the enum.
            Return CInt(Me.cboFieldType.Value)
        End Get
    End Property

#End Region

#Region "Construction and Destruction"

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Füge die Datentypen hinzu, die dBase unterstützt
        With cboFieldType

            .Clear()

            .AddItem(DotSpatial.Data.FieldDataType.Integer, "Integer", "", Nothing)
            .AddItem(DotSpatial.Data.FieldDataType.Double, "Double", "", Nothing)
            .AddItem(DotSpatial.Data.FieldDataType.String, "String", "", Nothing)

            .IsSorted = True

            .Refresh()

        End With

    End Sub

#End Region

#Region "Events"

    Private Sub frmAddField_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' String is the default choice, and its case in the handler below presets an editable size
        ' of 255.
        cboFieldType.Value = DotSpatial.Data.FieldDataType.String
        txtFieldName.Focus()
    End Sub

    Private Sub cboFieldType_ValueChanged(ByVal Sender As Object) Handles cboFieldType.ValueChanged
        Select Case Me.FieldType
            Case DotSpatial.Data.FieldDataType.Integer, DotSpatial.Data.FieldDataType.Double
                txtFieldSize.Value = ""
                txtFieldSize.IsReadOnly = True
            Case DotSpatial.Data.FieldDataType.String
                txtFieldSize.Value = "255"
                txtFieldSize.IsReadOnly = False
        End Select
    End Sub

    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        ' The values in the properties are meant to be used only when the result is OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
