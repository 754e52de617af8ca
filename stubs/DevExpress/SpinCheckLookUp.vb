' Stand-in for DevExpress WinForms (spin, check and look-up editors), written from this repository's callers (part 010); not the vendor's code.

Namespace DevExpress.XtraEditors.Repository

    Partial Public Class RepositoryItemSpinEdit
        Inherits RepositoryItemButtonEdit
        Public Property MinValue As Decimal
        Public Property MaxValue As Decimal
        Public Property Increment As Decimal = 1D
        Public Property IsFloatValue As Boolean = True
    End Class

    Partial Public Class RepositoryItemLookUpEditBase
        Inherits RepositoryItemButtonEdit

        Friend Combo As ComboBox

        Public Property DataSource As Object
            Get
                Return Combo.DataSource
            End Get
            Set(value As Object)
                Combo.DataSource = value
            End Set
        End Property

        Public Property DisplayMember As String
            Get
                Return Combo.DisplayMember
            End Get
            Set(value As String)
                Combo.DisplayMember = value
            End Set
        End Property

        Public Property ValueMember As String
            Get
                Return Combo.ValueMember
            End Get
            Set(value As String)
                Combo.ValueMember = value
            End Set
        End Property

        ''' <summary>
        ''' NullText is only stored and nothing in this stub displays it, unlike DevExpress, which
        ''' shows it in the editor when no row is chosen.
        ''' </summary>
        Public Property NullText As String = ""
    End Class

    Partial Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem
        Friend Box As CheckBox

        Public Property Caption As String
            Get
                Return Box.Text
            End Get
            Set(value As String)
                Box.Text = value
            End Set
        End Property
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    ''' <summary>Number editor: the text is a number kept within MinValue..MaxValue (when MaxValue > MinValue).</summary>
    Partial Public Class SpinEdit
        Inherits ButtonEdit

        Public Sub New()
            MyBase.New(New TextBox, New Repository.RepositoryItemSpinEdit)
        End Sub

        ''' <summary>The number is typed: the spin buttons are not drawn.</summary>
        Protected Overrides Function ShowsButton(b As DevExpress.XtraEditors.Controls.EditorButton) As Boolean
            Return False
        End Function

        Public Shadows ReadOnly Property Properties As Repository.RepositoryItemSpinEdit
            Get
                Return CType(PropertiesBase(), Repository.RepositoryItemSpinEdit)
            End Get
        End Property

        Public Property Value As Decimal
            Get
                Dim d As Decimal
                If Decimal.TryParse(Text, d) Then Return d
                Return 0D
            End Get
            Set(value As Decimal)
                ' IsFloatValue and Increment are never read here, so a value with a fraction is
                ' kept as it is, whereas DevExpress limits an editor whose IsFloatValue is False
                ' to whole numbers.
                If Properties.MaxValue > Properties.MinValue Then value = Math.Max(Properties.MinValue, Math.Min(Properties.MaxValue, value))
                Text = value.ToString()
            End Set
        End Property

        Public Overrides Property EditValue As Object
            Get
                Return Value
            End Get
            Set(v As Object)
                ' Nothing or DBNull becomes 0 here, and the getter always returns a Decimal, so an
                ' empty value cannot be kept, unlike DevExpress, where EditValue can stay null and
                ' the editor is shown empty.
                Value = If(v Is Nothing OrElse IsDBNull(v), 0D, Convert.ToDecimal(v))
            End Set
        End Property
    End Class

    ''' <summary>Base of the look-up editors: a drop-down list bound to Properties.DataSource; EditValue is the chosen row's ValueMember.</summary>
    Partial Public Class LookUpEditBase
        Inherits PopupBaseEdit

        Protected Sub New()
            MyBase.New(New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}, New Repository.RepositoryItemLookUpEditBase)
            Properties.Combo = Combo
            AddHandler Combo.DropDown, Sub(o, e)
                                           If Not PopupAllowed() Then Combo.BeginInvoke(New Action(Sub() Combo.DroppedDown = False))
                                       End Sub
        End Sub

        Private ReadOnly Property Combo As ComboBox
            Get
                Return CType(Inner, ComboBox)
            End Get
        End Property

        Public Shadows ReadOnly Property Properties As Repository.RepositoryItemLookUpEditBase
            Get
                Return CType(PropertiesBase(), Repository.RepositoryItemLookUpEditBase)
            End Get
        End Property

        Public Overrides Property EditValue As Object
            Get
                If String.IsNullOrEmpty(Combo.ValueMember) Then Return Combo.SelectedItem
                Return Combo.SelectedValue
            End Get
            Set(value As Object)
                If value Is Nothing OrElse IsDBNull(value) Then
                    Combo.SelectedIndex = -1
                ElseIf String.IsNullOrEmpty(Combo.ValueMember) Then
                    Combo.SelectedItem = value
                Else
                    Combo.SelectedValue = value
                End If
            End Set
        End Property
    End Class

    Partial Public Class LookUpEdit
        Inherits LookUpEditBase
        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    Partial Public Class GridLookUpEdit
        Inherits LookUpEditBase
        Public Sub New()
            MyBase.New()
        End Sub
    End Class

    ''' <summary>Check box editor: Checked / EditValue go to a WinForms CheckBox.</summary>
    Partial Public Class CheckEdit
        Inherits BaseControl

        Private ReadOnly _Box As New CheckBox With {.Dock = DockStyle.Fill}
        Public ReadOnly Property Properties As New Repository.RepositoryItemCheckEdit
        Public Event CheckedChanged As EventHandler
        Public Event EditValueChanged As EventHandler

        Public Sub New()
            Properties.Box = _Box
            Properties.OwnerControl = _Box
            Controls.Add(_Box)
            AddHandler _Box.CheckedChanged, Sub(o, e)
                                                ' A radio-style box (RadioGroupIndex above -1) clears the others of its group beside it.
                                                If _Box.Checked AndAlso Properties.RadioGroupIndex > -1 AndAlso Parent IsNot Nothing Then
                                                    For Each Other In Parent.Controls.OfType(Of CheckEdit)().Where(Function(c) c IsNot Me AndAlso c.Properties.RadioGroupIndex = Properties.RadioGroupIndex)
                                                        Other.Checked = False
                                                    Next
                                                End If
                                                RaiseEvent CheckedChanged(Me, e)
                                                RaiseEvent EditValueChanged(Me, e)
                                            End Sub
        End Sub

        Public Property Checked As Boolean
            Get
                Return _Box.Checked
            End Get
            Set(value As Boolean)
                _Box.Checked = value
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return _Box.Checked
            End Get
            Set(value As Object)
                _Box.Checked = value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso Convert.ToBoolean(value)
            End Set
        End Property
    End Class

End Namespace
