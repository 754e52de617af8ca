Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BirdBase_Ringdaten
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        PropertyGridEx = New Standard.Controls.DevEx.PropertyGrid()
        CType(PropertyGridEx, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PropertyGridEx
        ' 
        PropertyGridEx.AccessibleDescription = "Angaben zu Ringnummer, Beringung und Wiederfund"
        PropertyGridEx.AccessibleName = "Details"
        PropertyGridEx.AccessibleRole = AccessibleRole.Table
        PropertyGridEx.Dock = DockStyle.Fill
        PropertyGridEx.LayoutStyle = DevExpress.XtraVerticalGrid.LayoutViewStyle.SingleRecordView
        PropertyGridEx.Location = New Point(0, 0)
        PropertyGridEx.Name = "PropertyGridEx"
        PropertyGridEx.OptionsFilter.AllowFilter = False
        PropertyGridEx.ShowButtonMode = DevExpress.XtraVerticalGrid.ShowButtonModeEnum.Default
        PropertyGridEx.Size = New Size(392, 200)
        PropertyGridEx.TabIndex = 0
        ' 
        ' BirdBase_Ringdaten
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(PropertyGridEx)
        Name = "BirdBase_Ringdaten"
        Size = New Size(392, 200)
        CType(PropertyGridEx, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents PropertyGridEx As Standard.Controls.DevEx.PropertyGrid
End Class
End Namespace
