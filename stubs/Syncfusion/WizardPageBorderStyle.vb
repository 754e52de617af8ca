' Stand-in (Syncfusion wizard): the frame style a wizard page is drawn with (001 frmAssiExportFFH sets it).
Namespace Syncfusion.Windows.Forms.Tools
    Partial Public Class WizardControlPage
        Public Property Border3DStyle As System.Windows.Forms.Border3DStyle = System.Windows.Forms.Border3DStyle.RaisedInner
    End Class
End Namespace
