' Lets the user enter a width and height for another form. The fields are prefilled from the
' "FormSizer" registry settings, and 800x600 is used when a stored value isn't numeric. OK checks
' both values, saves them back to the registry and resizes the target form passed to the
' constructor.
Imports NORNERIO.Standard.BaseClasses

Namespace Components.Forms
Public Class frmFormSize
    ''' <summary>
    ''' This is the form resized by OK, and only the constructor that takes a form sets it.
    ''' </summary>
    Private _Form As System.Windows.Forms.Form = Nothing

    Public Sub New(ByRef Form As System.Windows.Forms.Form)

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        _Form = Form

        Dim Reg As clsRegistry = New clsRegistry
        If clsGlobalFunctions.IsNumber(Reg.Get34uAppSetting("FormSizer", "Width", "800")) = True Then
            txt_Width.Text = Reg.Get34uAppSetting("FormSizer", "Width", "800")
        Else
            txt_Width.Text = "800"
        End If
        If clsGlobalFunctions.IsNumber(Reg.Get34uAppSetting("FormSizer", "Height", "600")) = True Then
            txt_Height.Text = Reg.Get34uAppSetting("FormSizer", "Height", "600")
        Else
            txt_Height.Text = "600"
        End If
        Me.Text = "Fenstergröße einstellen"
    End Sub
    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' If either field is not numeric, nothing happens and the dialog stays open.
        If clsGlobalFunctions.IsNumber(txt_Width.Text) = True And clsGlobalFunctions.IsNumber(txt_Height.Text) = True Then
            Dim FormSize As Size
            Try
                ' A number outside the Integer range overflows here, and the handler then returns
                ' silently without saving or resizing.
                FormSize = New Size(CInt(txt_Width.Text), CInt(txt_Height.Text))
            Catch ex As OverflowException
                Exit Sub
            End Try
            Dim Reg As clsRegistry = New clsRegistry
            Reg.Save34uAppSetting("FormSizer", "Width", txt_Width.Text)
            Reg.Save34uAppSetting("FormSizer", "Height", txt_Height.Text)

            ' Restoring Normal state first means the new size applies to the window itself rather
            ' than a maximized or minimized state.
            _Form.WindowState = Windows.Forms.FormWindowState.Normal
            ' The entered size is padded by 14 and 38 pixels, so 800x600 becomes 814x638.
            _Form.Width = FormSize.Width + 14
            _Form.Height = FormSize.Height + 38
            _Form.Refresh()
            _Form.Width = FormSize.Width + 14
            _Form.Height = FormSize.Height + 38
            _Form.Refresh()
            _Form.Width = FormSize.Width + 14
            _Form.Height = FormSize.Height + 38
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
End Namespace
