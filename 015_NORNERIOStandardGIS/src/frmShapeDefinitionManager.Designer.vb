<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShapeDefinitionManager
    Inherits System.Windows.Forms.Form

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
        Me.lstFields = New System.Windows.Forms.ListBox
        Me.txtQuery = New System.Windows.Forms.TextBox
        Me.lblQuery = New System.Windows.Forms.Label
        Me.lstValues = New System.Windows.Forms.ListBox
        Me.cmdEqual = New System.Windows.Forms.Button
        Me.cmdNotEqual = New System.Windows.Forms.Button
        Me.cmdClipOn = New System.Windows.Forms.Button
        Me.cmdClipOff = New System.Windows.Forms.Button
        Me.cmdAnd = New System.Windows.Forms.Button
        Me.cmdOr = New System.Windows.Forms.Button
        Me.cmdValues = New System.Windows.Forms.Button
        Me.cmdGreaterEqual = New System.Windows.Forms.Button
        Me.cmdSmallerEqual = New System.Windows.Forms.Button
        Me.cmdGreater = New System.Windows.Forms.Button
        Me.cmdSmaller = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblEinzelwerte = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lstFields
        '
        Me.lstFields.FormattingEnabled = True
        Me.lstFields.Location = New System.Drawing.Point(12, 12)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(200, 199)
        Me.lstFields.TabIndex = 0
        Me.lstFields.Tag = "t"
        '
        'txtQuery
        '
        Me.txtQuery.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuery.Location = New System.Drawing.Point(12, 239)
        Me.txtQuery.Multiline = True
        Me.txtQuery.Name = "txtQuery"
        Me.txtQuery.Size = New System.Drawing.Size(498, 225)
        Me.txtQuery.TabIndex = 1
        '
        'lblQuery
        '
        Me.lblQuery.AutoSize = True
        Me.lblQuery.Location = New System.Drawing.Point(12, 223)
        Me.lblQuery.Name = "lblQuery"
        Me.lblQuery.Size = New System.Drawing.Size(176, 13)
        Me.lblQuery.TabIndex = 2
        Me.lblQuery.Text = "SELECT * FROM Dataset WHERE:"
        '
        'lstValues
        '
        Me.lstValues.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstValues.FormattingEnabled = True
        Me.lstValues.Location = New System.Drawing.Point(310, 12)
        Me.lstValues.Name = "lstValues"
        Me.lstValues.Size = New System.Drawing.Size(200, 199)
        Me.lstValues.TabIndex = 3
        Me.lstValues.Tag = "t"
        '
        'cmdEqual
        '
        Me.cmdEqual.Location = New System.Drawing.Point(218, 12)
        Me.cmdEqual.Name = "cmdEqual"
        Me.cmdEqual.Size = New System.Drawing.Size(40, 23)
        Me.cmdEqual.TabIndex = 4
        Me.cmdEqual.Text = "="
        Me.cmdEqual.UseVisualStyleBackColor = True
        '
        'cmdNotEqual
        '
        Me.cmdNotEqual.Location = New System.Drawing.Point(264, 12)
        Me.cmdNotEqual.Name = "cmdNotEqual"
        Me.cmdNotEqual.Size = New System.Drawing.Size(40, 23)
        Me.cmdNotEqual.TabIndex = 5
        Me.cmdNotEqual.Text = "<>"
        Me.cmdNotEqual.UseVisualStyleBackColor = True
        '
        'cmdClipOn
        '
        Me.cmdClipOn.Location = New System.Drawing.Point(218, 99)
        Me.cmdClipOn.Name = "cmdClipOn"
        Me.cmdClipOn.Size = New System.Drawing.Size(40, 23)
        Me.cmdClipOn.TabIndex = 6
        Me.cmdClipOn.Text = "("
        Me.cmdClipOn.UseVisualStyleBackColor = True
        '
        'cmdClipOff
        '
        Me.cmdClipOff.Location = New System.Drawing.Point(264, 99)
        Me.cmdClipOff.Name = "cmdClipOff"
        Me.cmdClipOff.Size = New System.Drawing.Size(40, 23)
        Me.cmdClipOff.TabIndex = 7
        Me.cmdClipOff.Text = ")"
        Me.cmdClipOff.UseVisualStyleBackColor = True
        '
        'cmdAnd
        '
        Me.cmdAnd.Location = New System.Drawing.Point(218, 128)
        Me.cmdAnd.Name = "cmdAnd"
        Me.cmdAnd.Size = New System.Drawing.Size(40, 23)
        Me.cmdAnd.TabIndex = 8
        Me.cmdAnd.Text = "AND"
        Me.cmdAnd.UseVisualStyleBackColor = True
        '
        'cmdOr
        '
        Me.cmdOr.Location = New System.Drawing.Point(264, 128)
        Me.cmdOr.Name = "cmdOr"
        Me.cmdOr.Size = New System.Drawing.Size(40, 23)
        Me.cmdOr.TabIndex = 9
        Me.cmdOr.Text = "OR"
        Me.cmdOr.UseVisualStyleBackColor = True
        '
        'cmdValues
        '
        Me.cmdValues.Location = New System.Drawing.Point(218, 157)
        Me.cmdValues.Name = "cmdValues"
        Me.cmdValues.Size = New System.Drawing.Size(86, 23)
        Me.cmdValues.TabIndex = 10
        Me.cmdValues.Text = "Einzelwerte"
        Me.cmdValues.UseVisualStyleBackColor = True
        '
        'cmdGreaterEqual
        '
        Me.cmdGreaterEqual.Location = New System.Drawing.Point(264, 70)
        Me.cmdGreaterEqual.Name = "cmdGreaterEqual"
        Me.cmdGreaterEqual.Size = New System.Drawing.Size(40, 23)
        Me.cmdGreaterEqual.TabIndex = 12
        Me.cmdGreaterEqual.Text = ">="
        Me.cmdGreaterEqual.UseVisualStyleBackColor = True
        '
        'cmdSmallerEqual
        '
        Me.cmdSmallerEqual.Location = New System.Drawing.Point(218, 70)
        Me.cmdSmallerEqual.Name = "cmdSmallerEqual"
        Me.cmdSmallerEqual.Size = New System.Drawing.Size(40, 23)
        Me.cmdSmallerEqual.TabIndex = 11
        Me.cmdSmallerEqual.Text = "<="
        Me.cmdSmallerEqual.UseVisualStyleBackColor = True
        '
        'cmdGreater
        '
        Me.cmdGreater.Location = New System.Drawing.Point(264, 41)
        Me.cmdGreater.Name = "cmdGreater"
        Me.cmdGreater.Size = New System.Drawing.Size(40, 23)
        Me.cmdGreater.TabIndex = 14
        Me.cmdGreater.Text = ">"
        Me.cmdGreater.UseVisualStyleBackColor = True
        '
        'cmdSmaller
        '
        Me.cmdSmaller.Location = New System.Drawing.Point(218, 41)
        Me.cmdSmaller.Name = "cmdSmaller"
        Me.cmdSmaller.Size = New System.Drawing.Size(40, 23)
        Me.cmdSmaller.TabIndex = 13
        Me.cmdSmaller.Text = "<"
        Me.cmdSmaller.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(435, 470)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 15
        Me.cmdCancel.Text = "&Abbrechen"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.Location = New System.Drawing.Point(354, 470)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 16
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'lblEinzelwerte
        '
        Me.lblEinzelwerte.AutoSize = True
        Me.lblEinzelwerte.Location = New System.Drawing.Point(307, 214)
        Me.lblEinzelwerte.Name = "lblEinzelwerte"
        Me.lblEinzelwerte.Size = New System.Drawing.Size(55, 13)
        Me.lblEinzelwerte.TabIndex = 17
        Me.lblEinzelwerte.Text = "Verarbeite"
        '
        'frmShapeDefinitionManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(522, 501)
        Me.Controls.Add(Me.lblEinzelwerte)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdGreater)
        Me.Controls.Add(Me.cmdSmaller)
        Me.Controls.Add(Me.cmdGreaterEqual)
        Me.Controls.Add(Me.cmdSmallerEqual)
        Me.Controls.Add(Me.cmdValues)
        Me.Controls.Add(Me.cmdOr)
        Me.Controls.Add(Me.cmdAnd)
        Me.Controls.Add(Me.cmdClipOff)
        Me.Controls.Add(Me.cmdClipOn)
        Me.Controls.Add(Me.cmdNotEqual)
        Me.Controls.Add(Me.cmdEqual)
        Me.Controls.Add(Me.lstValues)
        Me.Controls.Add(Me.lblQuery)
        Me.Controls.Add(Me.txtQuery)
        Me.Controls.Add(Me.lstFields)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmShapeDefinitionManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Shape-Datei Abfrage Manager"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents txtQuery As System.Windows.Forms.TextBox
    Friend WithEvents lblQuery As System.Windows.Forms.Label
    Friend WithEvents lstValues As System.Windows.Forms.ListBox
    Friend WithEvents cmdEqual As System.Windows.Forms.Button
    Friend WithEvents cmdNotEqual As System.Windows.Forms.Button
    Friend WithEvents cmdClipOn As System.Windows.Forms.Button
    Friend WithEvents cmdClipOff As System.Windows.Forms.Button
    Friend WithEvents cmdAnd As System.Windows.Forms.Button
    Friend WithEvents cmdOr As System.Windows.Forms.Button
    Friend WithEvents cmdValues As System.Windows.Forms.Button
    Friend WithEvents cmdGreaterEqual As System.Windows.Forms.Button
    Friend WithEvents cmdSmallerEqual As System.Windows.Forms.Button
    Friend WithEvents cmdGreater As System.Windows.Forms.Button
    Friend WithEvents cmdSmaller As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblEinzelwerte As System.Windows.Forms.Label

End Class
