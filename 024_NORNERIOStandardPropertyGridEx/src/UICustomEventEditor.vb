Imports System.ComponentModel
Imports System.Drawing.Design

''' <summary>
''' Gives a row a "..." button; a click calls the row's OnClick handler with the row's
''' CustomPropertyDescriptor as sender. The value stays unless the handler returns a new one.
''' </summary>
Public Class UICustomEventEditor
    Inherits UITypeEditor

    Public Delegate Function OnClick(ByVal sender As Object, ByVal e As EventArgs) As Object

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim Descriptor As CustomProperty.CustomPropertyDescriptor = TryCast(context?.PropertyDescriptor, CustomProperty.CustomPropertyDescriptor)
        If Descriptor Is Nothing OrElse Descriptor.CustomProperty.OnClick Is Nothing Then Return value
        Dim Result As Object = Descriptor.CustomProperty.OnClick.Invoke(Descriptor, EventArgs.Empty)
        Return If(Result, value)
    End Function

End Class
