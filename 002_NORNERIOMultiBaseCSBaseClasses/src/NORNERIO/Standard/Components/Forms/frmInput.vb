''' <summary>
''' The one-value input dialog 002's pages call under NORNERIO.Standard.Components.Forms (declared nowhere
''' else): 014's DevEx input form, with the header switch and the Eingabe type these callers set.
''' </summary>
Namespace Global.NORNERIO.Standard.Components.Forms

    Public Class frmInput
        Inherits NORNERIO.Standard.Components.Forms.DevEx.frmInput

        Private ReadOnly Property Kopf As DevExpress.XtraLayout.LayoutControlGroup
            Get
                Dim Layout = TryCast(Controls.Find("LayoutControl", True).FirstOrDefault(), DevExpress.XtraLayout.LayoutControl)
                Return If(Layout Is Nothing, Nothing, Layout.Root)
            End Get
        End Property

        Public Property IsHeaderVisible As Boolean
            Get
                Return Kopf IsNot Nothing AndAlso Kopf.TextVisible
            End Get
            Set(value As Boolean)
                If Kopf IsNot Nothing Then Kopf.TextVisible = value
            End Set
        End Property

        ''' <summary>Text types give the text box (the combo box once an entry is added), list types the combo box.</summary>
        Public Property Type As NORNERIO.Standard.Controls.Eingabe.eType
            Get
                Return If(InputType = eInputType.ComboBox, NORNERIO.Standard.Controls.Eingabe.eType.DropDownList, NORNERIO.Standard.Controls.Eingabe.eType.Textbox)
            End Get
            Set(value As NORNERIO.Standard.Controls.Eingabe.eType)
                Select Case value
                    Case NORNERIO.Standard.Controls.Eingabe.eType.DropDown, NORNERIO.Standard.Controls.Eingabe.eType.DropDownList, NORNERIO.Standard.Controls.Eingabe.eType.DropDownListExt
                        InputType = eInputType.ComboBox
                    Case Else
                        InputType = eInputType.Textbox
                End Select
            End Set
        End Property

        ''' <summary>An entry added to the text box type is offered in the combo box, which still takes a typed value.</summary>
        Public Shadows Sub AddItem(Value As Object, Text As String)
            If InputType = eInputType.Textbox Then InputType = eInputType.ComboBox
            MyBase.AddItem(Value, Text)
        End Sub

        ''' <summary>Whether the list entries are sorted (the list box's own setting).</summary>
        Public Property IsSorted As Boolean
            Get
                Return CType(Controls.Find("txtValueComboBox", True).First(), NORNERIO.Standard.Controls.DevEx.Eingabe).IsSorted
            End Get
            Set(value As Boolean)
                CType(Controls.Find("txtValueComboBox", True).First(), NORNERIO.Standard.Controls.DevEx.Eingabe).IsSorted = value
            End Set
        End Property

    End Class

End Namespace
