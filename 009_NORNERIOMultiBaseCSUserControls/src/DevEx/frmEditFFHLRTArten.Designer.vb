Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditFFHLRTArten
    Inherits Standard.Controls.DevEx.frmBase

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
        Me.components = New ComponentModel.Container()
        Me.grpArten = New DevExpress.XtraEditors.GroupControl()
        Me.GridGroupingEx = New Standard.Controls.DevEx.GridEx()
        Me.FormFooter = New Standard.Controls.DevEx.FormFooter()
        CType(Me.grpArten, ComponentModel.ISupportInitialize).BeginInit()
        Me.grpArten.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpArten
        '
        Me.grpArten.AccessibleDescription = "Arten, die dem Lebensraumtyp zugeordnet sind."
        Me.grpArten.AccessibleName = "Arten"
        Me.grpArten.Controls.Add(Me.GridGroupingEx)
        Me.grpArten.Dock = DockStyle.Fill
        Me.grpArten.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpArten.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.grpArten.Location = New Point(0, 0)
        Me.grpArten.Name = "grpArten"
        Me.grpArten.Size = New Size(784, 519)
        Me.grpArten.TabIndex = 0
        Me.grpArten.Text = "Art wissenschaftlich / Art deutsch"
        '
        'GridGroupingEx
        '
        Me.GridGroupingEx.AccessibleDescription = "Liste der zugeordneten Arten. Mit den Pfeiltasten ist jede Spalte erreichbar."
        Me.GridGroupingEx.AccessibleName = "Artenliste"
        Me.GridGroupingEx.Dock = DockStyle.Fill
        Me.GridGroupingEx.Location = New Point(2, 23)
        Me.GridGroupingEx.Name = "GridGroupingEx"
        Me.GridGroupingEx.Size = New Size(780, 494)
        Me.GridGroupingEx.TabIndex = 0
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen des Dialogs."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.Dock = DockStyle.Bottom
        Me.FormFooter.Location = New Point(0, 519)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.Size = New Size(784, 42)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditFFHLRTArten
        '
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(784, 561)
        Me.Controls.Add(Me.grpArten)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.Name = "frmEditFFHLRTArten"
        Me.Text = "Arten des Lebensraumtyps"
        CType(Me.grpArten, ComponentModel.ISupportInitialize).EndInit()
        Me.grpArten.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpArten As DevExpress.XtraEditors.GroupControl
    Friend WithEvents GridGroupingEx As Standard.Controls.DevEx.GridEx
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
End Class
End Namespace
