' A check box is created on first use of OptionCheckBox, added to the form hidden and docked at
' the bottom, and the three public properties read and write its Visible, Text and Checked, so
' touching any of them creates it.
Namespace Components.Forms.DevEx
    ''' <summary>Optional check box under the list (e.g. "include subordinate species"), read after the dialog closes.</summary>
    Partial Public Class frmListSearch

        Private _CheckBox As CheckBox

        Private ReadOnly Property OptionCheckBox As CheckBox
            Get
                ' Later calls reuse the same control, so it is added to Controls once.
                If _CheckBox Is Nothing Then
                    ' With AutoSize off, the height stays at 24 whatever the text.
                    _CheckBox = New CheckBox With {.Dock = DockStyle.Bottom, .Visible = False, .AutoSize = False, .Height = 24}
                    Me.Controls.Add(_CheckBox)
                End If
                Return _CheckBox
            End Get
        End Property

        Public Property IsCheckBoxVisible As Boolean
            Get
                Return OptionCheckBox.Visible
            End Get
            Set(value As Boolean)
                OptionCheckBox.Visible = value
            End Set
        End Property

        Public Property CheckBoxText As String
            Get
                Return OptionCheckBox.Text
            End Get
            Set(value As String)
                OptionCheckBox.Text = value
            End Set
        End Property

        Public Property CheckBoxChecked As Boolean
            Get
                Return OptionCheckBox.Checked
            End Get
            Set(value As Boolean)
                OptionCheckBox.Checked = value
            End Set
        End Property

    End Class
End Namespace
