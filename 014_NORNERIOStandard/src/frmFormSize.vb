' Shows a dialog for choosing a width and height for another form, prefilled from the stored
' FormSizer settings with 800 by 600 as fallbacks. Confirming checks both values, saves them back,
' resizes the form passed in and closes with OK, while cancelling closes without changes.
Imports NORNERIO.Standard.BaseClasses
Public Class frmFormSize

    Private _Form As Form = Nothing

    Public Sub New(ByRef Form As Form)

        InitializeComponent()
        _Form = Form
        'Register Instanziieren
        Dim Registry As New clsRegistry
        'Width festlegen
        If IsNumeric(Registry.Get34uAppSetting("FormSizer", "Width", "800")) Then
            txt_Width.Text = Registry.Get34uAppSetting("FormSizer", "Width", "800")
        Else
            txt_Width.Text = "800"
        End If
        'Height festlegen
        If IsNumeric(Registry.Get34uAppSetting("FormSizer", "Height", "600")) Then
            txt_Height.Text = Registry.Get34uAppSetting("FormSizer", "Height", "600")
        Else
            txt_Height.Text = "600"
        End If
    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' If either box isn't numeric, the dialog stays open and shows no message.
        If IsNumeric(txt_Width.Text) And IsNumeric(txt_Height.Text) Then
            Dim _Size As Size
            Try
                ' CInt rounds decimals, so "800.6" sizes the form to 801, but the raw text "800.6"
                ' is what gets saved.
                _Size = New Size(CInt(txt_Width.Text), CInt(txt_Height.Text))
            Catch ex As OverflowException
                ' Values beyond the Integer range leave the dialog open with nothing saved or
                ' resized.
                Exit Sub
            End Try
            Dim Registry As New clsRegistry
            Registry.Save34uAppSetting("FormSizer", "Width", txt_Width.Text)
            Registry.Save34uAppSetting("FormSizer", "Height", txt_Height.Text)
            _Form.Size = _Size
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
