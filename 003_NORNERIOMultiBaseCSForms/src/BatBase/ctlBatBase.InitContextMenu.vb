' Sets up the context menus, the species display mode and some grid helpers of the ctlBatBase user
' control. The constructor sets the date mask and a tooltip. CreateContextMenu later refills three
' ContextMenuStrip fields with items that all raise Menu_Clicked, and it does nothing until _App
' is set, because several item icons are loaded through it. ToggleArt switches ArtDisplayModus
' between its two values and makes txtArt be checked again. The other public methods drop cached
' objects, clear grid record filters or fit column widths when asked.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components

Namespace BatBase

    Partial Public Class ctlBatBase
        Inherits UserControl

        ''' <summary>
        ''' Starts as Art_Deutsch. ToggleArt changes it through the ArtDisplayModus property, not by
        ''' writing this field directly.
        ''' </summary>
        Private _ArtDisplayModus As eArtDisplayModus = eArtDisplayModus.Art_Deutsch

        ''' <summary>
        ''' Plain flags that all start False when the control is constructed.
        ''' </summary>
        Private _LoadInProgress As Boolean = False
        Private _SelectionInProgress As Boolean = False

        Private _IsNewBeringung As Boolean = False

        Private _NavigationInProgress As Boolean = False
        Private _HasChanged As Boolean = False
        Private _IsLocked As Boolean = False

        Private _IsInit As Boolean = False

        ''' <summary>
        ''' Filter text and its wildcard switch are kept side by side. The text starts empty and the
        ''' switch starts at the Boolean default, False.
        ''' </summary>
        Private _Filter_Ringnummer As String = ""
        Private _Filter_Ringnummer_Wildcards As Boolean

        ''' <summary>
        ''' Field initializers create the three menus, so they exist before the constructor body
        ''' runs and last as long as the control. CreateContextMenu only clears and refills them and
        ''' never replaces the instances.
        ''' </summary>
        Private WithEvents _ContextMenu_Beringungsdatum As New ContextMenuStrip
        Private WithEvents _ContextMenu_DataGridView As New ContextMenuStrip
        Private WithEvents _ContextMenu_Beringung As New ContextMenuStrip


        ''' <summary>
        ''' Art_Deutsch becomes Art_Wissenschaftlich and the reverse, so two calls return to the
        ''' starting mode. Any other value goes through Case Else unchanged, but the lines after End
        ''' Select still run.
        ''' </summary>
        Public Sub ToggleArt()

            Select Case Me.ArtDisplayModus

                Case eArtDisplayModus.Art_Deutsch

                    Me.ArtDisplayModus = eArtDisplayModus.Art_Wissenschaftlich

                Case eArtDisplayModus.Art_Wissenschaftlich

                    Me.ArtDisplayModus = eArtDisplayModus.Art_Deutsch

                Case Else

            End Select

            ' Setting DataTable to Nothing after every toggle, including the Case Else path, drops
            ' whatever txtArt held under the previous mode before CheckCombo inspects the control.
            Me.txtArt.DataTable = Nothing

            CheckCombo(Me.txtArt)

        End Sub

        ''' <summary>
        ''' Only sets the field to Nothing. Code that reads _BatBaseFunctions afterwards has to cope
        ''' with Nothing or supply a new instance.
        ''' </summary>
        Public Sub ResetRingNummernFunctions()
            _BatBaseFunctions = Nothing
        End Sub

        ''' <summary>
        ''' Same pattern as ResetRingNummernFunctions, applied to the _Karten field.
        ''' </summary>
        Public Sub ResetBatBaseKarten()
            _Karten = Nothing
        End Sub

        Public Sub ClearFilterBarFilters()

            ' Removes every record filter on the grid's table descriptor at once, not just the
            ' filters on one column.
            Me.GridGroupingControl.TableDescriptor.RecordFilters.Clear()

        End Sub

        Public Sub SetColumnWidthsResizeToFit()

            ' The upper width limit is read from the application's ViewSettings on each call, so a
            ' changed option takes effect the next time this method runs.
            Me.GridGroupingControl.SetColumnWidthsResizeToFit(Me.Application.Optionen.ViewSettings.MaxColumnWidthResizeToFit, True)

        End Sub

        Public Sub New()

            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Ten positions: eight required digits in groups of two, two and four, with slashes
            ' between the groups.
            Me.txtBeringungsdatum.Mask = "00/00/0000"

            ' This comes after InitializeComponent because that call creates ToolTip and
            ' cmdBeringungsdatum. Before it, both fields would still be Nothing.
            Me.ToolTip.SetToolTip(Me.cmdBeringungsdatum, "Beringungsdatum auswählen")

        End Sub

        ''' <summary>
        ''' Builds the three menus in a fixed order. Every item is wired to the same Menu_Clicked
        ''' handler and gets its menu constant twice: once as text through ToString and once as the
        ''' value itself. It also gets a caption, an optional icon, a tooltip text and a display
        ''' style.
        ''' </summary>
        Private Sub CreateContextMenu()

            ' The helper is created before the _App check, so it is built even on calls that leave
            ' straight away.
            Dim MyControls As New clsControls

            ' With no _App, nothing is built, not even the two date items that need no icon. The
            ' grid keeps whatever ContextMenuStrip it had before.
            If _App Is Nothing Then Exit Sub

            With _ContextMenu_Beringungsdatum

                ' Clearing first makes repeated calls rebuild the menu. Without it, each call
                ' would append a second copy of every item.
                .Items.Clear()

                ' Table layout is set on each menu before any items are added.
                .LayoutStyle = ToolStripLayoutStyle.Table

            End With

            ' The date menu gets only text items with no icon: Heute first, then Kalender.
            MyControls.AddToolStripMenuItem(_ContextMenu_Beringungsdatum, cMenu_Datum_Heute.ToString, "Heute", cMenu_Datum_Heute, Nothing, "Heutiges Datum verwenden", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Nothing)

            MyControls.AddToolStripMenuItem(_ContextMenu_Beringungsdatum, cMenu_Datum_Calender.ToString, "Kalender", cMenu_Datum_Calender, Nothing, "Kalender...", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Nothing)

            With _ContextMenu_DataGridView

                .Items.Clear()

                .LayoutStyle = ToolStripLayoutStyle.Table

            End With


            MyControls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_New.ToString, "Neuer Wiederfund", cMenu_DataGrid_Wiederfund_New, Nothing, "Neuer Wiederfund", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Nothing)

            MyControls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Edit.ToString, "Wiederfund bearbeiten", cMenu_DataGrid_Wiederfund_Edit, Nothing, "Wiederfund bearbeiten", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Nothing)

            MyControls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Delete.ToString, "Wiederfund(e) löschen", cMenu_DataGrid_Wiederfund_Delete, Nothing, "Wiederfund löschen", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Nothing)

            MyControls.AddToolStripSeparator(_ContextMenu_DataGridView)

            MyControls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Duplicate.ToString, "Wiederfund duplizieren", cMenu_DataGrid_Wiederfund_Duplicate, Nothing, "Wiederfund duplizieren", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked), Nothing)

            MyControls.AddToolStripSeparator(_ContextMenu_DataGridView)

            ' Items with an icon fetch it through _App on each build. This is why the method
            ' cannot run before _App is assigned.
            MyControls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_ShowInMap.ToString, "In Karte anzeigen", cMenu_DataGrid_Wiederfund_ShowInMap, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Karte1Systemfarben), "In Karte anzeigen", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked))

            MyControls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Literatur.ToString, "Literaturzitate", cMenu_DataGrid_Wiederfund_Literatur, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.One_in_Literature), "Literaturzitate", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked))


            MyControls.AddToolStripSeparator(_ContextMenu_DataGridView)

            MyControls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Karte_eMail_Beringer.ToString, "Wiederfundkarte als PDF versenden (an Beringer)", cMenu_DataGrid_Wiederfund_Karte_eMail_Beringer, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.eMail), "Wiederfundkarte als PDF versenden (an Beringer)", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked))

            MyControls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Karte_eMail_Finder.ToString, "Wiederfundkarte als PDF versenden (an Finder)", cMenu_DataGrid_Wiederfund_Karte_eMail_Finder, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.eMail), "Wiederfundkarte als PDF versenden (an Finder)", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked))

            MyControls.AddToolStripSeparator(_ContextMenu_DataGridView)

            ' The three marking items differ in display: the first two are text only, while the
            ' PDF and print items show an icon next to their text.
            MyControls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Karte_AddToStapel.ToString, "Wiederfundkarte zum Drucken markieren", cMenu_DataGrid_Wiederfund_Karte_AddToStapel, Nothing, "Wiederfundkarte zum Drucken markieren", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))

            MyControls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Karte_ClearStapel.ToString, "Markierte Karten löschen", cMenu_DataGrid_Wiederfund_Karte_ClearStapel, Nothing, "Entfernt die markierten Karten aus dem Druckspeicher", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))

            MyControls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Karte_PDFFromStapel.ToString, "Markierte Karten als PDF speichern", cMenu_DataGrid_Wiederfund_Karte_PDFFromStapel, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PDF_Save), "Markierte Karten als PDF speichern", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked))

            MyControls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Karte_PrintStapel.ToString, "Markierte Karten zum Drucken öffnen", cMenu_DataGrid_Wiederfund_Karte_PrintStapel, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Print), "Markierte Karten zum Drucken öffnen", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked))

            MyControls.AddToolStripSeparator(_ContextMenu_DataGridView)

            ' The caption says Ringnummer, but the tooltip on the following Datenpflege item names
            ' the Beringung.
            MyControls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Change_Ringnummer.ToString, "Ringnummer ändern", cMenu_DataGrid_Wiederfund_Change_Ringnummer, Nothing, "Ringnummer für Wiederfund ändern", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))


            MyControls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Update_ZusatzData.ToString, "Datenpflege für diese Ringnummer", cMenu_DataGrid_Update_ZusatzData, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.AutoCorrect1), "Datenpflege für diese Beringung", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked))


            MyControls.AddToolStripSeparator(_ContextMenu_DataGridView)

            MyControls.AddToolStripMenuItem(_ContextMenu_DataGridView, cMenu_DataGrid_Wiederfund_Column_Selector.ToString, "Spaltenkonfiguration", cMenu_DataGrid_Wiederfund_Column_Selector, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Grid_table), "Spaltenkonfiguration", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked))

            ' Only the grid menu is attached to a control here. The date menu and the Beringung
            ' menu are filled, but no control is given them in this method.
            Me.GridGroupingControl.ContextMenuStrip = _ContextMenu_DataGridView

            ' The third menu is rebuilt the same way: cleared and switched to table layout before
            ' it is refilled.
            With _ContextMenu_Beringung

                .Items.Clear()

                .LayoutStyle = ToolStripLayoutStyle.Table

            End With


            ' Shows map, route and literature items first. Unlike the grid menu, it has no add,
            ' edit or delete items.
            MyControls.AddToolStripMenuItem(_ContextMenu_Beringung, cMenu_Beringung_Karte_ShowInMap.ToString, "In Karte anzeigen", cMenu_Beringung_Karte_ShowInMap, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Karte1Systemfarben), "In Karte anzeigen", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked))

            MyControls.AddToolStripMenuItem(_ContextMenu_Beringung, cMenu_Beringung_Karte_ShowFlugstrecke.ToString, "Flugstrecke anzeigen", cMenu_Beringung_Karte_ShowFlugstrecke, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Pfeil_Rechts_Gross), "Flugstrecke anzeigen", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked))

            MyControls.AddToolStripMenuItem(_ContextMenu_Beringung, cMenu_Beringung_Karte_Literatur.ToString, "Literaturzitate", cMenu_Beringung_Karte_Literatur, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.One_in_Literature), "Literaturzitate", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked))

            MyControls.AddToolStripSeparator(_ContextMenu_Beringung)

            MyControls.AddToolStripMenuItem(_ContextMenu_Beringung, cMenu_Beringung_Karte_eMail_Beringer.ToString, "Beringungskarte als PDF versenden", cMenu_Beringung_Karte_eMail_Beringer, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.eMail), "Beringungskarte als PDF versenden", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked))

            MyControls.AddToolStripSeparator(_ContextMenu_Beringung)

            ' These stack items use their own cMenu_Beringung_* constants, separate from the
            ' grid's cMenu_DataGrid_* ones, so the same caption in both menus still reaches
            ' Menu_Clicked with a different constant.
            MyControls.AddToolStripMenuItem(_ContextMenu_Beringung, cMenu_Beringung_Karte_AddToStapel.ToString, "Beringungskarte zum Drucken markieren", cMenu_Beringung_Karte_AddToStapel, Nothing, "Beringungskarte zum Drucken markieren", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))

            MyControls.AddToolStripMenuItem(_ContextMenu_Beringung, cMenu_Beringung_Karte_Karte_ClearStapel.ToString, "Markierte Karten löschen", cMenu_Beringung_Karte_Karte_ClearStapel, Nothing, "Entfernt die markierten Karten aus dem Druckspeicher", ToolStripItemDisplayStyle.Text, New EventHandler(AddressOf Menu_Clicked))

            MyControls.AddToolStripMenuItem(_ContextMenu_Beringung, cMenu_Beringung_Karte_Karte_PDFFromStapel.ToString, "Markierte Karten als PDF speichern", cMenu_Beringung_Karte_Karte_PDFFromStapel, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.PDF_Save), "Markierte Karten als PDF speichern", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked))

            MyControls.AddToolStripMenuItem(_ContextMenu_Beringung, cMenu_Beringung_Karte_PrintStapel.ToString, "Markierte Karten zum Drucken öffnen", cMenu_Beringung_Karte_PrintStapel, _App.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.Print), "Markierte Karten zum Drucken öffnen", ToolStripItemDisplayStyle.ImageAndText, New EventHandler(AddressOf Menu_Clicked))


        End Sub

    End Class

End Namespace
