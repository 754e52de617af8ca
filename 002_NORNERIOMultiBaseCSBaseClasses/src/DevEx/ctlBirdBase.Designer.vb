Namespace DevEx
	<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
	Partial Class ctlBirdBase
		Inherits BaseClasses.DevEx.ctlOptionsseite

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
			Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
			Me.cboBeobachter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
			Me.txtPraefixBeringungHome = New NORNERIO.Standard.Controls.DevEx.EingabeText()
			Me.txtPraefixBeringungNotHome = New NORNERIO.Standard.Controls.DevEx.EingabeText()
			Me.txtPraefixWiederfundHome = New NORNERIO.Standard.Controls.DevEx.EingabeText()
			Me.txtPraefixWiederfundNotHome = New NORNERIO.Standard.Controls.DevEx.EingabeText()
			Me.txtPfadBriefe = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
			Me.txtPfadImporte = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
			Me.txtPfadEditor = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
			Me.chkUseKAForNotHomeZentralen = New DevExpress.XtraEditors.CheckEdit()
			Me.chkShowVectorAsMeter = New DevExpress.XtraEditors.CheckEdit()
			Me.chkShowVectorAsGrad = New DevExpress.XtraEditors.CheckEdit()
			Me.chkUpdateKorrekturData = New DevExpress.XtraEditors.CheckEdit()
			Me.chkShowKreisOnReferenzort = New DevExpress.XtraEditors.CheckEdit()
			Me.chkUseAbgeschriebenBeobachter = New DevExpress.XtraEditors.CheckEdit()
			Me.chkUseAbgeschriebenRingserie = New DevExpress.XtraEditors.CheckEdit()
			Me.chkUseBirdBaseMode_Beobachter = New DevExpress.XtraEditors.CheckEdit()
			Me.chkUseBirdBaseMode_BStatus_2 = New DevExpress.XtraEditors.CheckEdit()
			Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
			Me.grp1 = New DevExpress.XtraLayout.LayoutControlGroup()
			Me.grp2 = New DevExpress.XtraLayout.LayoutControlGroup()
			Me.grp3 = New DevExpress.XtraLayout.LayoutControlGroup()
			Me.grp4 = New DevExpress.XtraLayout.LayoutControlGroup()
			Me.grp5 = New DevExpress.XtraLayout.LayoutControlGroup()
			Me.itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemPraefixBeringungHome = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemPraefixBeringungNotHome = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemPraefixWiederfundHome = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemPraefixWiederfundNotHome = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemPfadBriefe = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemPfadImporte = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemPfadEditor = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemUseKAForNotHomeZentralen = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemShowVectorAsMeter = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemShowVectorAsGrad = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemUpdateKorrekturData = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemShowKreisOnReferenzort = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemUseAbgeschriebenBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemUseAbgeschriebenRingserie = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemUseBirdBaseMode_Beobachter = New DevExpress.XtraLayout.LayoutControlItem()
			Me.itemUseBirdBaseMode_BStatus_2 = New DevExpress.XtraLayout.LayoutControlItem()
			Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
			CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.chkUseKAForNotHomeZentralen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.chkShowVectorAsMeter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.chkShowVectorAsGrad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.chkUpdateKorrekturData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.chkShowKreisOnReferenzort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.chkUseAbgeschriebenBeobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.chkUseAbgeschriebenRingserie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.chkUseBirdBaseMode_Beobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.chkUseBirdBaseMode_BStatus_2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.grp1, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.grp2, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.grp3, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.grp4, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.grp5, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemPraefixBeringungHome, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemPraefixBeringungNotHome, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemPraefixWiederfundHome, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemPraefixWiederfundNotHome, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemPfadBriefe, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemPfadImporte, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemPfadEditor, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemUseKAForNotHomeZentralen, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemShowVectorAsMeter, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemShowVectorAsGrad, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemUpdateKorrekturData, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemShowKreisOnReferenzort, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemUseAbgeschriebenBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemUseAbgeschriebenRingserie, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemUseBirdBaseMode_Beobachter, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.itemUseBirdBaseMode_BStatus_2, System.ComponentModel.ISupportInitialize).BeginInit()
			CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
			Me.LayoutMain.SuspendLayout()
			Me.SuspendLayout()
			'
			'LayoutMain
			'
			Me.LayoutMain.Controls.Add(Me.cboBeobachter)
			Me.LayoutMain.Controls.Add(Me.txtPraefixBeringungHome)
			Me.LayoutMain.Controls.Add(Me.txtPraefixBeringungNotHome)
			Me.LayoutMain.Controls.Add(Me.txtPraefixWiederfundHome)
			Me.LayoutMain.Controls.Add(Me.txtPraefixWiederfundNotHome)
			Me.LayoutMain.Controls.Add(Me.txtPfadBriefe)
			Me.LayoutMain.Controls.Add(Me.txtPfadImporte)
			Me.LayoutMain.Controls.Add(Me.txtPfadEditor)
			Me.LayoutMain.Controls.Add(Me.chkUseKAForNotHomeZentralen)
			Me.LayoutMain.Controls.Add(Me.chkShowVectorAsMeter)
			Me.LayoutMain.Controls.Add(Me.chkShowVectorAsGrad)
			Me.LayoutMain.Controls.Add(Me.chkUpdateKorrekturData)
			Me.LayoutMain.Controls.Add(Me.chkShowKreisOnReferenzort)
			Me.LayoutMain.Controls.Add(Me.chkUseAbgeschriebenBeobachter)
			Me.LayoutMain.Controls.Add(Me.chkUseAbgeschriebenRingserie)
			Me.LayoutMain.Controls.Add(Me.chkUseBirdBaseMode_Beobachter)
			Me.LayoutMain.Controls.Add(Me.chkUseBirdBaseMode_BStatus_2)
			Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
			Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
			Me.LayoutMain.Name = "LayoutMain"
			Me.LayoutMain.Root = Me.Root
			Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
			Me.LayoutMain.TabIndex = 0
			Me.LayoutMain.Text = "LayoutMain"
			'
			'cboBeobachter
			'
			Me.cboBeobachter.AccessibleDescription = "Der Beringer, der bei der Erfassung voreingestellt ist."
			Me.cboBeobachter.AccessibleName = "Beringer"
			Me.cboBeobachter.Location = New System.Drawing.Point(12, 35)
			Me.cboBeobachter.Name = "cboBeobachter"
			Me.cboBeobachter.Size = New System.Drawing.Size(536, 20)
			Me.cboBeobachter.TabIndex = 0
			'
			'txtPraefixBeringungHome
			'
			Me.txtPraefixBeringungHome.AccessibleDescription = "Präfix der Vorgangsnummer für Beringungen der Heimatzentrale."
			Me.txtPraefixBeringungHome.AccessibleName = "Beringung, Heimatzentrale"
			Me.txtPraefixBeringungHome.Location = New System.Drawing.Point(12, 61)
			Me.txtPraefixBeringungHome.Name = "txtPraefixBeringungHome"
			Me.txtPraefixBeringungHome.Size = New System.Drawing.Size(536, 20)
			Me.txtPraefixBeringungHome.TabIndex = 1
			'
			'txtPraefixBeringungNotHome
			'
			Me.txtPraefixBeringungNotHome.AccessibleDescription = "Präfix der Vorgangsnummer für Beringungen ausländischer Zentralen."
			Me.txtPraefixBeringungNotHome.AccessibleName = "Beringung, Ausland"
			Me.txtPraefixBeringungNotHome.Location = New System.Drawing.Point(12, 87)
			Me.txtPraefixBeringungNotHome.Name = "txtPraefixBeringungNotHome"
			Me.txtPraefixBeringungNotHome.Size = New System.Drawing.Size(536, 20)
			Me.txtPraefixBeringungNotHome.TabIndex = 2
			'
			'txtPraefixWiederfundHome
			'
			Me.txtPraefixWiederfundHome.AccessibleDescription = "Präfix der Vorgangsnummer für Wiederfunde der Heimatzentrale."
			Me.txtPraefixWiederfundHome.AccessibleName = "Wiederfund, Heimatzentrale"
			Me.txtPraefixWiederfundHome.Location = New System.Drawing.Point(12, 113)
			Me.txtPraefixWiederfundHome.Name = "txtPraefixWiederfundHome"
			Me.txtPraefixWiederfundHome.Size = New System.Drawing.Size(536, 20)
			Me.txtPraefixWiederfundHome.TabIndex = 3
			'
			'txtPraefixWiederfundNotHome
			'
			Me.txtPraefixWiederfundNotHome.AccessibleDescription = "Präfix der Vorgangsnummer für Wiederfunde ausländischer Zentralen."
			Me.txtPraefixWiederfundNotHome.AccessibleName = "Wiederfund, Ausland"
			Me.txtPraefixWiederfundNotHome.Location = New System.Drawing.Point(12, 139)
			Me.txtPraefixWiederfundNotHome.Name = "txtPraefixWiederfundNotHome"
			Me.txtPraefixWiederfundNotHome.Size = New System.Drawing.Size(536, 20)
			Me.txtPraefixWiederfundNotHome.TabIndex = 4
			'
			'txtPfadBriefe
			'
			Me.txtPfadBriefe.AccessibleDescription = "Das Verzeichnis, in dem erzeugte Briefe abgelegt werden."
			Me.txtPfadBriefe.AccessibleName = "Verzeichnis für Briefe"
			Me.txtPfadBriefe.Location = New System.Drawing.Point(12, 165)
			Me.txtPfadBriefe.Name = "txtPfadBriefe"
			Me.txtPfadBriefe.Size = New System.Drawing.Size(536, 20)
			Me.txtPfadBriefe.TabIndex = 5
			'
			'txtPfadImporte
			'
			Me.txtPfadImporte.AccessibleDescription = "Das Verzeichnis, aus dem Importe gelesen werden."
			Me.txtPfadImporte.AccessibleName = "Verzeichnis für Importe"
			Me.txtPfadImporte.Location = New System.Drawing.Point(12, 191)
			Me.txtPfadImporte.Name = "txtPfadImporte"
			Me.txtPfadImporte.Size = New System.Drawing.Size(536, 20)
			Me.txtPfadImporte.TabIndex = 6
			'
			'txtPfadEditor
			'
			Me.txtPfadEditor.AccessibleDescription = "Das Programm, mit dem Textdateien geöffnet werden."
			Me.txtPfadEditor.AccessibleName = "Externer Text-Editor"
			Me.txtPfadEditor.Location = New System.Drawing.Point(12, 217)
			Me.txtPfadEditor.Name = "txtPfadEditor"
			Me.txtPfadEditor.Size = New System.Drawing.Size(536, 20)
			Me.txtPfadEditor.TabIndex = 7
			'
			'chkUseKAForNotHomeZentralen
			'
			Me.chkUseKAForNotHomeZentralen.AccessibleDescription = "Setzt bei ausländischen Zentralen den Platzhalter K.A. statt einer Ringserie."
			Me.chkUseKAForNotHomeZentralen.AccessibleName = "Keine Ringserien für ausländische Zentralen verwenden (»K.A.« als Platzhalter)"
			Me.chkUseKAForNotHomeZentralen.Location = New System.Drawing.Point(12, 243)
			Me.chkUseKAForNotHomeZentralen.Name = "chkUseKAForNotHomeZentralen"
			Me.chkUseKAForNotHomeZentralen.Properties.Caption = "Keine Ringserien für ausländische Zentralen verwenden (»K.A.« als Platzhalter)"
			Me.chkUseKAForNotHomeZentralen.Size = New System.Drawing.Size(536, 20)
			Me.chkUseKAForNotHomeZentralen.StyleController = Me.LayoutMain
			Me.chkUseKAForNotHomeZentralen.TabIndex = 8
			'
			'chkShowVectorAsMeter
			'
			Me.chkShowVectorAsMeter.AccessibleDescription = "Zeigt die Entfernung des Wiederfundes in Metern."
			Me.chkShowVectorAsMeter.AccessibleName = "Vektorangabe: Entfernung in Metern anzeigen"
			Me.chkShowVectorAsMeter.Location = New System.Drawing.Point(12, 269)
			Me.chkShowVectorAsMeter.Name = "chkShowVectorAsMeter"
			Me.chkShowVectorAsMeter.Properties.Caption = "Vektorangabe: Entfernung in Metern anzeigen"
			Me.chkShowVectorAsMeter.Size = New System.Drawing.Size(536, 20)
			Me.chkShowVectorAsMeter.StyleController = Me.LayoutMain
			Me.chkShowVectorAsMeter.TabIndex = 9
			'
			'chkShowVectorAsGrad
			'
			Me.chkShowVectorAsGrad.AccessibleDescription = "Zeigt die Richtung des Wiederfundes in Grad."
			Me.chkShowVectorAsGrad.AccessibleName = "Vektorangabe: Richtung in Grad anzeigen"
			Me.chkShowVectorAsGrad.Location = New System.Drawing.Point(12, 295)
			Me.chkShowVectorAsGrad.Name = "chkShowVectorAsGrad"
			Me.chkShowVectorAsGrad.Properties.Caption = "Vektorangabe: Richtung in Grad anzeigen"
			Me.chkShowVectorAsGrad.Size = New System.Drawing.Size(536, 20)
			Me.chkShowVectorAsGrad.StyleController = Me.LayoutMain
			Me.chkShowVectorAsGrad.TabIndex = 10
			'
			'chkUpdateKorrekturData
			'
			Me.chkUpdateKorrekturData.AccessibleDescription = "Frischt die Korrekturinformationen beim Öffnen einer Ringnummer auf."
			Me.chkUpdateKorrekturData.AccessibleName = "Korrekturinformationen beim Öffnen einer Ringnummer aktualisieren"
			Me.chkUpdateKorrekturData.Location = New System.Drawing.Point(12, 321)
			Me.chkUpdateKorrekturData.Name = "chkUpdateKorrekturData"
			Me.chkUpdateKorrekturData.Properties.Caption = "Korrekturinformationen beim Öffnen einer Ringnummer aktualisieren"
			Me.chkUpdateKorrekturData.Size = New System.Drawing.Size(536, 20)
			Me.chkUpdateKorrekturData.StyleController = Me.LayoutMain
			Me.chkUpdateKorrekturData.TabIndex = 11
			'
			'chkShowKreisOnReferenzort
			'
			Me.chkShowKreisOnReferenzort.AccessibleDescription = "Zeigt am Fundort zusätzlich Kreis und Euring-Zuordnung."
			Me.chkShowKreisOnReferenzort.AccessibleName = "Kreis-/Euring-Zuordnung beim Fundort anzeigen"
			Me.chkShowKreisOnReferenzort.Location = New System.Drawing.Point(12, 347)
			Me.chkShowKreisOnReferenzort.Name = "chkShowKreisOnReferenzort"
			Me.chkShowKreisOnReferenzort.Properties.Caption = "Kreis-/Euring-Zuordnung beim Fundort anzeigen"
			Me.chkShowKreisOnReferenzort.Size = New System.Drawing.Size(536, 20)
			Me.chkShowKreisOnReferenzort.StyleController = Me.LayoutMain
			Me.chkShowKreisOnReferenzort.TabIndex = 12
			'
			'chkUseAbgeschriebenBeobachter
			'
			Me.chkUseAbgeschriebenBeobachter.AccessibleDescription = "Führt abgeschriebene Ringe in der Ringliste des Beringers mit auf."
			Me.chkUseAbgeschriebenBeobachter.AccessibleName = "Abgeschriebene Ringe in der Ringliste für den Beringer aufführen"
			Me.chkUseAbgeschriebenBeobachter.Location = New System.Drawing.Point(12, 373)
			Me.chkUseAbgeschriebenBeobachter.Name = "chkUseAbgeschriebenBeobachter"
			Me.chkUseAbgeschriebenBeobachter.Properties.Caption = "Abgeschriebene Ringe in der Ringliste für den Beringer aufführen"
			Me.chkUseAbgeschriebenBeobachter.Size = New System.Drawing.Size(536, 20)
			Me.chkUseAbgeschriebenBeobachter.StyleController = Me.LayoutMain
			Me.chkUseAbgeschriebenBeobachter.TabIndex = 13
			'
			'chkUseAbgeschriebenRingserie
			'
			Me.chkUseAbgeschriebenRingserie.AccessibleDescription = "Führt abgeschriebene Ringe in der Ringliste der Zentrale mit auf."
			Me.chkUseAbgeschriebenRingserie.AccessibleName = "Abgeschriebene Ringe in der Ringliste für die Zentrale aufführen"
			Me.chkUseAbgeschriebenRingserie.Location = New System.Drawing.Point(12, 399)
			Me.chkUseAbgeschriebenRingserie.Name = "chkUseAbgeschriebenRingserie"
			Me.chkUseAbgeschriebenRingserie.Properties.Caption = "Abgeschriebene Ringe in der Ringliste für die Zentrale aufführen"
			Me.chkUseAbgeschriebenRingserie.Size = New System.Drawing.Size(536, 20)
			Me.chkUseAbgeschriebenRingserie.StyleController = Me.LayoutMain
			Me.chkUseAbgeschriebenRingserie.TabIndex = 14
			'
			'chkUseBirdBaseMode_Beobachter
			'
			Me.chkUseBirdBaseMode_Beobachter.AccessibleDescription = "Verwendet für diese Auswahllisten die BirdBase-eigene Darstellung."
			Me.chkUseBirdBaseMode_Beobachter.AccessibleName = "Beringer / Finder / Zentrale"
			Me.chkUseBirdBaseMode_Beobachter.Location = New System.Drawing.Point(12, 425)
			Me.chkUseBirdBaseMode_Beobachter.Name = "chkUseBirdBaseMode_Beobachter"
			Me.chkUseBirdBaseMode_Beobachter.Properties.Caption = "Beringer / Finder / Zentrale"
			Me.chkUseBirdBaseMode_Beobachter.Size = New System.Drawing.Size(536, 20)
			Me.chkUseBirdBaseMode_Beobachter.StyleController = Me.LayoutMain
			Me.chkUseBirdBaseMode_Beobachter.TabIndex = 15
			'
			'chkUseBirdBaseMode_BStatus_2
			'
			Me.chkUseBirdBaseMode_BStatus_2.AccessibleDescription = "Verwendet für den Brutstatus die BirdBase-eigene Darstellung."
			Me.chkUseBirdBaseMode_BStatus_2.AccessibleName = "Brutstatus"
			Me.chkUseBirdBaseMode_BStatus_2.Location = New System.Drawing.Point(12, 451)
			Me.chkUseBirdBaseMode_BStatus_2.Name = "chkUseBirdBaseMode_BStatus_2"
			Me.chkUseBirdBaseMode_BStatus_2.Properties.Caption = "Brutstatus"
			Me.chkUseBirdBaseMode_BStatus_2.Size = New System.Drawing.Size(536, 20)
			Me.chkUseBirdBaseMode_BStatus_2.StyleController = Me.LayoutMain
			Me.chkUseBirdBaseMode_BStatus_2.TabIndex = 16
			'
			'Root
			'
			Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
			Me.Root.GroupBordersVisible = False
			Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp1, Me.grp2, Me.grp3, Me.grp4, Me.grp5, Me.spaceRest})
			Me.Root.Name = "Root"
			Me.Root.Size = New System.Drawing.Size(560, 420)
			Me.Root.TextVisible = False
			'
			'grp1
			'
			Me.grp1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
			Me.grp1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBeobachter})
			Me.grp1.Location = New System.Drawing.Point(0, 0)
			Me.grp1.Name = "grp1"
			Me.grp1.Size = New System.Drawing.Size(560, 49)
			Me.grp1.Text = "Optionen für die Erfassung"
			'
			'grp2
			'
			Me.grp2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
			Me.grp2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemPraefixBeringungHome, Me.itemPraefixBeringungNotHome, Me.itemPraefixWiederfundHome, Me.itemPraefixWiederfundNotHome})
			Me.grp2.Location = New System.Drawing.Point(0, 49)
			Me.grp2.Name = "grp2"
			Me.grp2.Size = New System.Drawing.Size(560, 127)
			Me.grp2.Text = "Präfix für Vorgangsnummer (Aktenzeichen)"
			'
			'grp3
			'
			Me.grp3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
			Me.grp3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemPfadBriefe, Me.itemPfadImporte, Me.itemPfadEditor})
			Me.grp3.Location = New System.Drawing.Point(0, 176)
			Me.grp3.Name = "grp3"
			Me.grp3.Size = New System.Drawing.Size(560, 101)
			Me.grp3.Text = "Datenverzeichnisse && Pfade"
			'
			'grp4
			'
			Me.grp4.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
			Me.grp4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUseKAForNotHomeZentralen, Me.itemShowVectorAsMeter, Me.itemShowVectorAsGrad, Me.itemUpdateKorrekturData, Me.itemShowKreisOnReferenzort, Me.itemUseAbgeschriebenBeobachter, Me.itemUseAbgeschriebenRingserie})
			Me.grp4.Location = New System.Drawing.Point(0, 277)
			Me.grp4.Name = "grp4"
			Me.grp4.Size = New System.Drawing.Size(560, 191)
			Me.grp4.Text = "Weitere Optionen"
			'
			'grp5
			'
			Me.grp5.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
			Me.grp5.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUseBirdBaseMode_Beobachter, Me.itemUseBirdBaseMode_BStatus_2})
			Me.grp5.Location = New System.Drawing.Point(0, 468)
			Me.grp5.Name = "grp5"
			Me.grp5.Size = New System.Drawing.Size(560, 71)
			Me.grp5.Text = "Verhalten von Auswahllisten: BirdBase individuelle Einstellungen verwenden"
			'
			'itemBeobachter
			'
			Me.itemBeobachter.Control = Me.cboBeobachter
			Me.itemBeobachter.Location = New System.Drawing.Point(0, 0)
			Me.itemBeobachter.Name = "itemBeobachter"
			Me.itemBeobachter.Size = New System.Drawing.Size(540, 26)
			Me.itemBeobachter.Text = "&Beringer"
			'
			'itemPraefixBeringungHome
			'
			Me.itemPraefixBeringungHome.Control = Me.txtPraefixBeringungHome
			Me.itemPraefixBeringungHome.Location = New System.Drawing.Point(0, 0)
			Me.itemPraefixBeringungHome.Name = "itemPraefixBeringungHome"
			Me.itemPraefixBeringungHome.Size = New System.Drawing.Size(540, 26)
			Me.itemPraefixBeringungHome.Text = "Beringung, &Heimatzentrale"
			'
			'itemPraefixBeringungNotHome
			'
			Me.itemPraefixBeringungNotHome.Control = Me.txtPraefixBeringungNotHome
			Me.itemPraefixBeringungNotHome.Location = New System.Drawing.Point(0, 26)
			Me.itemPraefixBeringungNotHome.Name = "itemPraefixBeringungNotHome"
			Me.itemPraefixBeringungNotHome.Size = New System.Drawing.Size(540, 26)
			Me.itemPraefixBeringungNotHome.Text = "Beringung, &Ausland"
			'
			'itemPraefixWiederfundHome
			'
			Me.itemPraefixWiederfundHome.Control = Me.txtPraefixWiederfundHome
			Me.itemPraefixWiederfundHome.Location = New System.Drawing.Point(0, 52)
			Me.itemPraefixWiederfundHome.Name = "itemPraefixWiederfundHome"
			Me.itemPraefixWiederfundHome.Size = New System.Drawing.Size(540, 26)
			Me.itemPraefixWiederfundHome.Text = "&Wiederfund, Heimatzentrale"
			'
			'itemPraefixWiederfundNotHome
			'
			Me.itemPraefixWiederfundNotHome.Control = Me.txtPraefixWiederfundNotHome
			Me.itemPraefixWiederfundNotHome.Location = New System.Drawing.Point(0, 78)
			Me.itemPraefixWiederfundNotHome.Name = "itemPraefixWiederfundNotHome"
			Me.itemPraefixWiederfundNotHome.Size = New System.Drawing.Size(540, 26)
			Me.itemPraefixWiederfundNotHome.Text = "Wiederfund, Aus&land"
			'
			'itemPfadBriefe
			'
			Me.itemPfadBriefe.Control = Me.txtPfadBriefe
			Me.itemPfadBriefe.Location = New System.Drawing.Point(0, 0)
			Me.itemPfadBriefe.Name = "itemPfadBriefe"
			Me.itemPfadBriefe.Size = New System.Drawing.Size(540, 26)
			Me.itemPfadBriefe.Text = "Verzeichnis für Brie&fe"
			'
			'itemPfadImporte
			'
			Me.itemPfadImporte.Control = Me.txtPfadImporte
			Me.itemPfadImporte.Location = New System.Drawing.Point(0, 26)
			Me.itemPfadImporte.Name = "itemPfadImporte"
			Me.itemPfadImporte.Size = New System.Drawing.Size(540, 26)
			Me.itemPfadImporte.Text = "Verzeichnis für &Importe"
			'
			'itemPfadEditor
			'
			Me.itemPfadEditor.Control = Me.txtPfadEditor
			Me.itemPfadEditor.Location = New System.Drawing.Point(0, 52)
			Me.itemPfadEditor.Name = "itemPfadEditor"
			Me.itemPfadEditor.Size = New System.Drawing.Size(540, 26)
			Me.itemPfadEditor.Text = "Externer Text-&Editor"
			'
			'itemUseKAForNotHomeZentralen
			'
			Me.itemUseKAForNotHomeZentralen.Control = Me.chkUseKAForNotHomeZentralen
			Me.itemUseKAForNotHomeZentralen.Location = New System.Drawing.Point(0, 0)
			Me.itemUseKAForNotHomeZentralen.Name = "itemUseKAForNotHomeZentralen"
			Me.itemUseKAForNotHomeZentralen.Size = New System.Drawing.Size(540, 24)
			Me.itemUseKAForNotHomeZentralen.TextVisible = False
			'
			'itemShowVectorAsMeter
			'
			Me.itemShowVectorAsMeter.Control = Me.chkShowVectorAsMeter
			Me.itemShowVectorAsMeter.Location = New System.Drawing.Point(0, 24)
			Me.itemShowVectorAsMeter.Name = "itemShowVectorAsMeter"
			Me.itemShowVectorAsMeter.Size = New System.Drawing.Size(540, 24)
			Me.itemShowVectorAsMeter.TextVisible = False
			'
			'itemShowVectorAsGrad
			'
			Me.itemShowVectorAsGrad.Control = Me.chkShowVectorAsGrad
			Me.itemShowVectorAsGrad.Location = New System.Drawing.Point(0, 48)
			Me.itemShowVectorAsGrad.Name = "itemShowVectorAsGrad"
			Me.itemShowVectorAsGrad.Size = New System.Drawing.Size(540, 24)
			Me.itemShowVectorAsGrad.TextVisible = False
			'
			'itemUpdateKorrekturData
			'
			Me.itemUpdateKorrekturData.Control = Me.chkUpdateKorrekturData
			Me.itemUpdateKorrekturData.Location = New System.Drawing.Point(0, 72)
			Me.itemUpdateKorrekturData.Name = "itemUpdateKorrekturData"
			Me.itemUpdateKorrekturData.Size = New System.Drawing.Size(540, 24)
			Me.itemUpdateKorrekturData.TextVisible = False
			'
			'itemShowKreisOnReferenzort
			'
			Me.itemShowKreisOnReferenzort.Control = Me.chkShowKreisOnReferenzort
			Me.itemShowKreisOnReferenzort.Location = New System.Drawing.Point(0, 96)
			Me.itemShowKreisOnReferenzort.Name = "itemShowKreisOnReferenzort"
			Me.itemShowKreisOnReferenzort.Size = New System.Drawing.Size(540, 24)
			Me.itemShowKreisOnReferenzort.TextVisible = False
			'
			'itemUseAbgeschriebenBeobachter
			'
			Me.itemUseAbgeschriebenBeobachter.Control = Me.chkUseAbgeschriebenBeobachter
			Me.itemUseAbgeschriebenBeobachter.Location = New System.Drawing.Point(0, 120)
			Me.itemUseAbgeschriebenBeobachter.Name = "itemUseAbgeschriebenBeobachter"
			Me.itemUseAbgeschriebenBeobachter.Size = New System.Drawing.Size(540, 24)
			Me.itemUseAbgeschriebenBeobachter.TextVisible = False
			'
			'itemUseAbgeschriebenRingserie
			'
			Me.itemUseAbgeschriebenRingserie.Control = Me.chkUseAbgeschriebenRingserie
			Me.itemUseAbgeschriebenRingserie.Location = New System.Drawing.Point(0, 144)
			Me.itemUseAbgeschriebenRingserie.Name = "itemUseAbgeschriebenRingserie"
			Me.itemUseAbgeschriebenRingserie.Size = New System.Drawing.Size(540, 24)
			Me.itemUseAbgeschriebenRingserie.TextVisible = False
			'
			'itemUseBirdBaseMode_Beobachter
			'
			Me.itemUseBirdBaseMode_Beobachter.Control = Me.chkUseBirdBaseMode_Beobachter
			Me.itemUseBirdBaseMode_Beobachter.Location = New System.Drawing.Point(0, 0)
			Me.itemUseBirdBaseMode_Beobachter.Name = "itemUseBirdBaseMode_Beobachter"
			Me.itemUseBirdBaseMode_Beobachter.Size = New System.Drawing.Size(540, 24)
			Me.itemUseBirdBaseMode_Beobachter.TextVisible = False
			'
			'itemUseBirdBaseMode_BStatus_2
			'
			Me.itemUseBirdBaseMode_BStatus_2.Control = Me.chkUseBirdBaseMode_BStatus_2
			Me.itemUseBirdBaseMode_BStatus_2.Location = New System.Drawing.Point(0, 24)
			Me.itemUseBirdBaseMode_BStatus_2.Name = "itemUseBirdBaseMode_BStatus_2"
			Me.itemUseBirdBaseMode_BStatus_2.Size = New System.Drawing.Size(540, 24)
			Me.itemUseBirdBaseMode_BStatus_2.TextVisible = False
			'
			'spaceRest
			'
			Me.spaceRest.AllowHotTrack = False
			Me.spaceRest.Location = New System.Drawing.Point(0, 539)
			Me.spaceRest.Name = "spaceRest"
			Me.spaceRest.Size = New System.Drawing.Size(560, 24)
			'
			'ctlBirdBase
			'
			Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
			Me.Controls.Add(Me.LayoutMain)
			Me.Name = "ctlBirdBase"
			Me.Size = New System.Drawing.Size(560, 420)
			CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
			Me.LayoutMain.ResumeLayout(False)
			CType(Me.chkUseKAForNotHomeZentralen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.chkShowVectorAsMeter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.chkShowVectorAsGrad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.chkUpdateKorrekturData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.chkShowKreisOnReferenzort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.chkUseAbgeschriebenBeobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.chkUseAbgeschriebenRingserie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.chkUseBirdBaseMode_Beobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.chkUseBirdBaseMode_BStatus_2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.grp1, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.grp2, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.grp3, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.grp4, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.grp5, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemPraefixBeringungHome, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemPraefixBeringungNotHome, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemPraefixWiederfundHome, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemPraefixWiederfundNotHome, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemPfadBriefe, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemPfadImporte, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemPfadEditor, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemUseKAForNotHomeZentralen, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemShowVectorAsMeter, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemShowVectorAsGrad, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemUpdateKorrekturData, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemShowKreisOnReferenzort, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemUseAbgeschriebenBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemUseAbgeschriebenRingserie, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemUseBirdBaseMode_Beobachter, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.itemUseBirdBaseMode_BStatus_2, System.ComponentModel.ISupportInitialize).EndInit()
			CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
			Me.ResumeLayout(False)

		End Sub
		Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
		Friend WithEvents cboBeobachter As NORNERIO.Standard.Controls.DevEx.FilterTextBox
		Friend WithEvents txtPraefixBeringungHome As NORNERIO.Standard.Controls.DevEx.EingabeText
		Friend WithEvents txtPraefixBeringungNotHome As NORNERIO.Standard.Controls.DevEx.EingabeText
		Friend WithEvents txtPraefixWiederfundHome As NORNERIO.Standard.Controls.DevEx.EingabeText
		Friend WithEvents txtPraefixWiederfundNotHome As NORNERIO.Standard.Controls.DevEx.EingabeText
		Friend WithEvents txtPfadBriefe As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
		Friend WithEvents txtPfadImporte As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
		Friend WithEvents txtPfadEditor As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
		Friend WithEvents chkUseKAForNotHomeZentralen As DevExpress.XtraEditors.CheckEdit
		Friend WithEvents chkShowVectorAsMeter As DevExpress.XtraEditors.CheckEdit
		Friend WithEvents chkShowVectorAsGrad As DevExpress.XtraEditors.CheckEdit
		Friend WithEvents chkUpdateKorrekturData As DevExpress.XtraEditors.CheckEdit
		Friend WithEvents chkShowKreisOnReferenzort As DevExpress.XtraEditors.CheckEdit
		Friend WithEvents chkUseAbgeschriebenBeobachter As DevExpress.XtraEditors.CheckEdit
		Friend WithEvents chkUseAbgeschriebenRingserie As DevExpress.XtraEditors.CheckEdit
		Friend WithEvents chkUseBirdBaseMode_Beobachter As DevExpress.XtraEditors.CheckEdit
		Friend WithEvents chkUseBirdBaseMode_BStatus_2 As DevExpress.XtraEditors.CheckEdit
		Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
		Friend WithEvents grp1 As DevExpress.XtraLayout.LayoutControlGroup
		Friend WithEvents grp2 As DevExpress.XtraLayout.LayoutControlGroup
		Friend WithEvents grp3 As DevExpress.XtraLayout.LayoutControlGroup
		Friend WithEvents grp4 As DevExpress.XtraLayout.LayoutControlGroup
		Friend WithEvents grp5 As DevExpress.XtraLayout.LayoutControlGroup
		Friend WithEvents itemBeobachter As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemPraefixBeringungHome As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemPraefixBeringungNotHome As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemPraefixWiederfundHome As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemPraefixWiederfundNotHome As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemPfadBriefe As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemPfadImporte As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemPfadEditor As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemUseKAForNotHomeZentralen As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemShowVectorAsMeter As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemShowVectorAsGrad As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemUpdateKorrekturData As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemShowKreisOnReferenzort As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemUseAbgeschriebenBeobachter As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemUseAbgeschriebenRingserie As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemUseBirdBaseMode_Beobachter As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents itemUseBirdBaseMode_BStatus_2 As DevExpress.XtraLayout.LayoutControlItem
		Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

	End Class

End Namespace
