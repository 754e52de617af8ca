Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Zusatzmodule_Details_Grossvoegel
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        PropertyGridEx = New NORNERIO.Standard.Controls.DevEx.PropertyGrid()
        CType(PropertyGridEx, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PropertyGridEx
        ' 
        PropertyGridEx.AccessibleDescription = "Kriterien und Werte des Horstes; Doppelklick öffnet das Ortsdetail zum Bearbeiten."
        PropertyGridEx.AccessibleName = "Ortsdetails Großvögel"
        PropertyGridEx.Dock = DockStyle.Fill
        PropertyGridEx.Location = New Point(0, 0)
        PropertyGridEx.Name = "PropertyGridEx"
        PropertyGridEx.Size = New Size(612, 217)
        PropertyGridEx.TabIndex = 0
        ' 
        ' Zusatzmodule_Details_Grossvoegel
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(PropertyGridEx)
        Name = "Zusatzmodule_Details_Grossvoegel"
        Size = New Size(612, 217)
        CType(PropertyGridEx, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents PropertyGridEx As NORNERIO.Standard.Controls.DevEx.PropertyGrid
End Class
End Namespace
