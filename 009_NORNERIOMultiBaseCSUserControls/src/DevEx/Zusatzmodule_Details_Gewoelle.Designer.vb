Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Zusatzmodule_Details_Gewoelle
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        PropertyGridEx = New Standard.Controls.DevEx.PropertyGrid()
        CType(PropertyGridEx, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PropertyGridEx
        ' 
        PropertyGridEx.AccessibleDescription = "Anzahl der Beutetiere gesamt, nach Wirbeltieren und Wirbellosen und je Art, mit " &
    "Anteilen; nur zur Anzeige."
        PropertyGridEx.AccessibleName = "Auswertung des Gewölles"
        PropertyGridEx.Dock = DockStyle.Fill
        PropertyGridEx.Location = New Point(0, 0)
        PropertyGridEx.Name = "PropertyGridEx"
        PropertyGridEx.Size = New Size(612, 217)
        PropertyGridEx.TabIndex = 0
        ' 
        ' Zusatzmodule_Details_Gewoelle
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(PropertyGridEx)
        Name = "Zusatzmodule_Details_Gewoelle"
        Size = New Size(612, 217)
        CType(PropertyGridEx, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents PropertyGridEx As Standard.Controls.DevEx.PropertyGrid
End Class
End Namespace
