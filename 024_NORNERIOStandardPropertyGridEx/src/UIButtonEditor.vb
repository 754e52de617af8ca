' Type editor reporting a modal edit style, so a property grid shows an ellipsis button beside the
' property.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms

Public Class UIButtonEditor
    Inherits UITypeEditor

    Public Event ButtonClick()
	
	Public Overloads Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        ' Modal makes the grid draw the "..." button; the context argument is ignored, so every
        ' property gets it.
        Return UITypeEditorEditStyle.Modal
	End Function

End Class
