Namespace DevEx
    Partial Class FFH_Bewertungen
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

        'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
        'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
        'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            components = New System.ComponentModel.Container()
            SplitterMain = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
            SplitterOrt = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
            grpOrtsInfos = New DevExpress.XtraEditors.GroupControl()
            PropertyGridEx = New NORNERIO.Standard.Controls.DevEx.PropertyGrid()
            grpKarte = New DevExpress.XtraEditors.GroupControl()
            MapViewer = New NORNERIO.MultiBaseCS.BaseClasses.MapViewer()
            grpBewertungen = New DevExpress.XtraEditors.GroupControl()
            SplitterGrid = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
            DataGrid_Bewertungen = New NORNERIO.Standard.Controls.DevEx.GridEx()
            grpGesamtbewertung = New DevExpress.XtraEditors.GroupControl()
            DataGrid_Gesamtbewertung = New NORNERIO.Standard.Controls.DevEx.GridEx()
            InfoBar = New NORNERIO.Standard.Controls.DevEx.InfoBar()
            CType(SplitterMain, ComponentModel.ISupportInitialize).BeginInit()
            SplitterMain.SuspendLayout()
            CType(SplitterOrt, ComponentModel.ISupportInitialize).BeginInit()
            SplitterOrt.SuspendLayout()
            CType(grpOrtsInfos, ComponentModel.ISupportInitialize).BeginInit()
            grpOrtsInfos.SuspendLayout()
            CType(grpKarte, ComponentModel.ISupportInitialize).BeginInit()
            grpKarte.SuspendLayout()
            CType(grpBewertungen, ComponentModel.ISupportInitialize).BeginInit()
            grpBewertungen.SuspendLayout()
            CType(SplitterGrid, ComponentModel.ISupportInitialize).BeginInit()
            SplitterGrid.SuspendLayout()
            CType(grpGesamtbewertung, ComponentModel.ISupportInitialize).BeginInit()
            grpGesamtbewertung.SuspendLayout()
            SuspendLayout()
            ' SplitterMain
            SplitterMain.AccessibleDescription = "Trennt die Angaben zum Ort von den Bewertungen."
            SplitterMain.AccessibleName = "Ort und Bewertungen"
            SplitterMain.Dock = DockStyle.Fill
            SplitterMain.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel1
            SplitterMain.Horizontal = False
            SplitterMain.Location = New Point(0, 0)
            SplitterMain.Name = "SplitterMain"
            ' SplitterMain.Panel1
            SplitterMain.Panel1.Controls.Add(SplitterOrt)
            SplitterMain.Panel1.Text = "Ortsdaten"
            ' SplitterMain.Panel2
            SplitterMain.Panel2.Controls.Add(grpBewertungen)
            SplitterMain.Panel2.Text = "Bewertungen"
            SplitterMain.Size = New Size(759, 458)
            SplitterMain.SplitterPosition = 212
            SplitterMain.TabIndex = 0
            ' SplitterOrt
            SplitterOrt.AccessibleDescription = "Trennt die Ortsinformationen von der Übersichtskarte."
            SplitterOrt.AccessibleName = "Ortsinformationen und Karte"
            SplitterOrt.Dock = DockStyle.Fill
            SplitterOrt.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.None
            SplitterOrt.Horizontal = True
            SplitterOrt.Location = New Point(0, 0)
            SplitterOrt.Name = "SplitterOrt"
            ' SplitterOrt.Panel1
            SplitterOrt.Panel1.Controls.Add(grpOrtsInfos)
            SplitterOrt.Panel1.Text = "Ortsinformationen"
            ' SplitterOrt.Panel2
            SplitterOrt.Panel2.Controls.Add(grpKarte)
            SplitterOrt.Panel2.Text = "Karte"
            SplitterOrt.Size = New Size(759, 212)
            SplitterOrt.SplitterPosition = 374
            SplitterOrt.TabIndex = 0
            ' grpOrtsInfos
            grpOrtsInfos.AccessibleDescription = "Angaben zum ausgewählten Untersuchungs- oder Teilgebiet."
            grpOrtsInfos.AccessibleName = "Ortsinformationen"
            grpOrtsInfos.Controls.Add(PropertyGridEx)
            grpOrtsInfos.Dock = DockStyle.Fill
            grpOrtsInfos.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
            grpOrtsInfos.Location = New Point(0, 0)
            grpOrtsInfos.Name = "grpOrtsInfos"
            grpOrtsInfos.ShowCaption = False
            grpOrtsInfos.Size = New Size(387, 212)
            grpOrtsInfos.TabIndex = 0
            grpOrtsInfos.Text = "Ortsinformationen"
            ' PropertyGridEx
            PropertyGridEx.AccessibleDescription = "Liste der Angaben zum Ort."
            PropertyGridEx.AccessibleName = "Ortsangaben"
            PropertyGridEx.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
            PropertyGridEx.Dock = DockStyle.Fill
            PropertyGridEx.Location = New Point(2, 23)
            PropertyGridEx.Name = "PropertyGridEx"
            PropertyGridEx.Size = New Size(383, 187)
            PropertyGridEx.TabIndex = 0
            ' grpKarte
            grpKarte.AccessibleDescription = "Übersichtskarte zum ausgewählten Ort."
            grpKarte.AccessibleName = "Übersichtskarte"
            grpKarte.Controls.Add(MapViewer)
            grpKarte.Dock = DockStyle.Fill
            grpKarte.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
            grpKarte.Location = New Point(0, 0)
            grpKarte.Name = "grpKarte"
            grpKarte.ShowCaption = False
            grpKarte.Size = New Size(362, 212)
            grpKarte.TabIndex = 0
            grpKarte.Text = "Übersichtskarte"
            ' MapViewer
            MapViewer.AccessibleDescription = "Karte mit der Lage des Ortes."
            MapViewer.AccessibleName = "Karte"
            MapViewer.Dock = DockStyle.Fill
            MapViewer.Location = New Point(2, 23)
            MapViewer.Name = "MapViewer"
            MapViewer.Size = New Size(358, 187)
            MapViewer.StatusBarVisible = False
            MapViewer.TabIndex = 0
            ' grpBewertungen
            grpBewertungen.AccessibleDescription = "Bewertungen der ausgewählten Art im Untersuchungsgebiet."
            grpBewertungen.AccessibleName = "Bewertungen"
            grpBewertungen.Controls.Add(SplitterGrid)
            grpBewertungen.Dock = DockStyle.Fill
            grpBewertungen.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
            grpBewertungen.Location = New Point(0, 0)
            grpBewertungen.Name = "grpBewertungen"
            grpBewertungen.Size = New Size(759, 241)
            grpBewertungen.TabIndex = 0
            grpBewertungen.Text = "Art wissenschaftlich / Art deutsch"
            ' SplitterGrid
            SplitterGrid.AccessibleDescription = "Trennt die Merkmale von den aggregierten Gesamtbewertungen."
            SplitterGrid.AccessibleName = "Merkmale und Gesamtbewertungen"
            SplitterGrid.Dock = DockStyle.Fill
            SplitterGrid.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
            SplitterGrid.ShowSplitGlyph = DevExpress.Utils.DefaultBoolean.False
            SplitterGrid.IsSplitterFixed = True
            SplitterGrid.Horizontal = False
            SplitterGrid.Location = New Point(2, 23)
            SplitterGrid.Name = "SplitterGrid"
            ' SplitterGrid.Panel1
            SplitterGrid.Panel1.Controls.Add(DataGrid_Bewertungen)
            SplitterGrid.Panel1.Text = "Merkmale"
            ' SplitterGrid.Panel2
            SplitterGrid.Panel2.Controls.Add(grpGesamtbewertung)
            SplitterGrid.Panel2.Text = "Gesamtbewertungen"
            SplitterGrid.Size = New Size(755, 216)
            SplitterGrid.SplitterPosition = 33
            SplitterGrid.TabIndex = 0
            ' DataGrid_Bewertungen
            DataGrid_Bewertungen.AccessibleDescription = "Merkmale und ihre Bewertungen. Mit den Pfeiltasten ist jede Spalte erreichbar."
            DataGrid_Bewertungen.AccessibleName = "Bewertungen"
            DataGrid_Bewertungen.Dock = DockStyle.Fill
            DataGrid_Bewertungen.Location = New Point(0, 0)
            DataGrid_Bewertungen.Name = "DataGrid_Bewertungen"
            DataGrid_Bewertungen.Size = New Size(755, 179)
            DataGrid_Bewertungen.TabIndex = 0
            ' grpGesamtbewertung
            grpGesamtbewertung.AccessibleDescription = "Aggregierte Gesamtbewertungen der BfN-Merkmale."
            grpGesamtbewertung.AccessibleName = "Aggregierte Gesamtbewertungen"
            grpGesamtbewertung.Controls.Add(DataGrid_Gesamtbewertung)
            grpGesamtbewertung.Dock = DockStyle.Fill
            grpGesamtbewertung.CustomHeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
            grpGesamtbewertung.Location = New Point(0, 0)
            grpGesamtbewertung.Name = "grpGesamtbewertung"
            grpGesamtbewertung.Size = New Size(755, 33)
            grpGesamtbewertung.TabIndex = 0
            grpGesamtbewertung.Text = "Aggregierte Gesamtbewertungen (nur BfN Merkmale)"
            ' DataGrid_Gesamtbewertung
            DataGrid_Gesamtbewertung.AccessibleDescription = "Aggregierte Gesamtbewertungen. Mit den Pfeiltasten ist jede Spalte erreichbar."
            DataGrid_Gesamtbewertung.AccessibleName = "Gesamtbewertungen"
            DataGrid_Gesamtbewertung.Dock = DockStyle.Fill
            DataGrid_Gesamtbewertung.Location = New Point(2, 23)
            DataGrid_Gesamtbewertung.Name = "DataGrid_Gesamtbewertung"
            DataGrid_Gesamtbewertung.Size = New Size(751, 8)
            DataGrid_Gesamtbewertung.TabIndex = 0
            ' InfoBar
            InfoBar.AccessibleDescription = "Erläuterung zum Merkmal, in dem der Eingabefokus steht."
            InfoBar.AccessibleName = "Merkmalsinformation"
            InfoBar.Dock = DockStyle.Bottom
            InfoBar.Location = New Point(0, 458)
            InfoBar.MinimumSize = New Size(0, 110)
            InfoBar.Name = "InfoBar"
            InfoBar.Size = New Size(759, 110)
            InfoBar.TabIndex = 1
            ' FFH_Bewertungen
            AutoScaleMode = AutoScaleMode.Inherit
            Controls.Add(SplitterMain)
            Controls.Add(InfoBar)
            Name = "FFH_Bewertungen"
            Size = New Size(759, 568)
            CType(grpGesamtbewertung, ComponentModel.ISupportInitialize).EndInit()
            grpGesamtbewertung.ResumeLayout(False)
            CType(SplitterGrid, ComponentModel.ISupportInitialize).EndInit()
            SplitterGrid.ResumeLayout(False)
            CType(grpBewertungen, ComponentModel.ISupportInitialize).EndInit()
            grpBewertungen.ResumeLayout(False)
            CType(grpKarte, ComponentModel.ISupportInitialize).EndInit()
            grpKarte.ResumeLayout(False)
            CType(grpOrtsInfos, ComponentModel.ISupportInitialize).EndInit()
            grpOrtsInfos.ResumeLayout(False)
            CType(SplitterOrt, ComponentModel.ISupportInitialize).EndInit()
            SplitterOrt.ResumeLayout(False)
            CType(SplitterMain, ComponentModel.ISupportInitialize).EndInit()
            SplitterMain.ResumeLayout(False)
            ResumeLayout(False)
        End Sub
        Friend WithEvents SplitterMain As Standard.Controls.DevEx.SplitterEx
        Friend WithEvents SplitterOrt As Standard.Controls.DevEx.SplitterEx
        Friend WithEvents SplitterGrid As Standard.Controls.DevEx.SplitterEx
        Friend WithEvents grpOrtsInfos As DevExpress.XtraEditors.GroupControl
        Friend WithEvents grpKarte As DevExpress.XtraEditors.GroupControl
        Friend WithEvents grpBewertungen As DevExpress.XtraEditors.GroupControl
        Friend WithEvents grpGesamtbewertung As DevExpress.XtraEditors.GroupControl
        Friend WithEvents PropertyGridEx As Standard.Controls.DevEx.PropertyGrid
        Friend WithEvents MapViewer As BaseClasses.MapViewer
        Friend WithEvents DataGrid_Bewertungen As Standard.Controls.DevEx.GridEx
        Friend WithEvents DataGrid_Gesamtbewertung As Standard.Controls.DevEx.GridEx
        Friend WithEvents InfoBar As Standard.Controls.DevEx.InfoBar
        Private WithEvents _ContextMenu_Map As DevExpress.Utils.Menu.DXPopupMenu
        Private WithEvents _ContextMenu_Edit As DevExpress.Utils.Menu.DXPopupMenu
        Private WithEvents _ContextMenu_Beobachtung As DevExpress.Utils.Menu.DXPopupMenu
    End Class
End Namespace
