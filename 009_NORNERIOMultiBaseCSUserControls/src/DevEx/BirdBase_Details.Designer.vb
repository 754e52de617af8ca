Namespace DevEx

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Class BirdBase_Details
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
            Me.components = New System.ComponentModel.Container
            Me.Ringdaten = New BirdBase_Ringdaten
            Me.Fehlerprotokoll = New KorrekturInformationen_List
            Me.Aenderungsprotokoll = New BirdBase_Logs
            Me.Briefe = New Briefe_List
            Me.MapViewer = New BaseClasses.MapViewer
            Me.SuspendLayout()
            '
            'Ringdaten
            '
            Me.Ringdaten.AccessibleDescription = "Angaben zu Ringnummer, Beringung und Wiederfund"
            Me.Ringdaten.AccessibleName = "Details"
            Me.Ringdaten.Location = New System.Drawing.Point(0, 0)
            Me.Ringdaten.Name = "Ringdaten"
            Me.Ringdaten.RegistryType = "BirdBase_Details"
            Me.Ringdaten.Size = New System.Drawing.Size(392, 120)
            Me.Ringdaten.TabIndex = 0
            '
            'Fehlerprotokoll
            '
            Me.Fehlerprotokoll.AccessibleDescription = "Fehler und Korrekturhinweise zum gewählten Datensatz"
            Me.Fehlerprotokoll.AccessibleName = "Fehlerprotokoll"
            Me.Fehlerprotokoll.ContextMenuEnabled = True
            Me.Fehlerprotokoll.IsShowSimpleFilterBar = False
            Me.Fehlerprotokoll.Location = New System.Drawing.Point(0, 120)
            Me.Fehlerprotokoll.MaxItems = 0
            Me.Fehlerprotokoll.Name = "Fehlerprotokoll"
            Me.Fehlerprotokoll.RegistryType = "BirdBase_Details"
            Me.Fehlerprotokoll.Size = New System.Drawing.Size(392, 120)
            Me.Fehlerprotokoll.TabIndex = 1
            Me.Fehlerprotokoll.WhereClause = ""
            '
            'Aenderungsprotokoll
            '
            Me.Aenderungsprotokoll.AccessibleDescription = "Änderungen am gewählten Datensatz"
            Me.Aenderungsprotokoll.AccessibleName = "Änderungsprotokoll"
            Me.Aenderungsprotokoll.GUID_Daten = ""
            Me.Aenderungsprotokoll.Location = New System.Drawing.Point(0, 240)
            Me.Aenderungsprotokoll.Name = "Aenderungsprotokoll"
            Me.Aenderungsprotokoll.RegistryType = "BirdBase_Details"
            Me.Aenderungsprotokoll.Size = New System.Drawing.Size(392, 120)
            Me.Aenderungsprotokoll.TabIndex = 2
            '
            'Briefe
            '
            Me.Briefe.AccessibleDescription = "Briefe zum gewählten Datensatz"
            Me.Briefe.AccessibleName = "Briefe"
            Me.Briefe.IsShowSimpleFilterBar = False
            Me.Briefe.Location = New System.Drawing.Point(0, 360)
            Me.Briefe.MaxItems = 0
            Me.Briefe.Name = "Briefe"
            Me.Briefe.RegistryType = "BirdBase_Details"
            Me.Briefe.Size = New System.Drawing.Size(392, 120)
            Me.Briefe.TabIndex = 3
            Me.Briefe.WhereClause = ""
            '
            'MapViewer
            '
            Me.MapViewer.AccessibleDescription = "Beringungsort, Fundort und Flugstrecke in der Karte"
            Me.MapViewer.AccessibleName = "Karte"
            Me.MapViewer.Location = New System.Drawing.Point(0, 480)
            Me.MapViewer.Name = "MapViewer"
            Me.MapViewer.Size = New System.Drawing.Size(392, 120)
            Me.MapViewer.TabIndex = 4
            '
            'BirdBase_Details
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.Ringdaten)
            Me.Controls.Add(Me.Fehlerprotokoll)
            Me.Controls.Add(Me.Aenderungsprotokoll)
            Me.Controls.Add(Me.Briefe)
            Me.Controls.Add(Me.MapViewer)
            Me.Name = "BirdBase_Details"
            Me.Size = New System.Drawing.Size(392, 600)
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents Ringdaten As BirdBase_Ringdaten
        Friend WithEvents Fehlerprotokoll As KorrekturInformationen_List
        Friend WithEvents Aenderungsprotokoll As BirdBase_Logs
        Friend WithEvents Briefe As Briefe_List
        Friend WithEvents MapViewer As BaseClasses.MapViewer
    End Class

End Namespace
