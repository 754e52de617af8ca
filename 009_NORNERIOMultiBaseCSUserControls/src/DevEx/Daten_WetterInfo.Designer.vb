Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Daten_WetterInfo
	Inherits Daten_InfoGrid
	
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
        SuspendLayout()
        ' 
        ' Daten_WetterInfo
        ' 
        AccessibleDescription = "Wetterdaten zum Zeitpunkt der Beobachtung"
        AccessibleName = "Wetterdaten"
        MaxZeilen = 8
        Name = "Daten_WetterInfo"
        Size = New Size(439, 120)
        Ueberschrift = "Wetterdaten zur aktuellen Beobachtung"
        ResumeLayout(False)
    End Sub
End Class
End Namespace
