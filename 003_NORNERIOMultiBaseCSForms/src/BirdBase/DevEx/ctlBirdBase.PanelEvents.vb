' Connects the record control's child panels to the control's own actions and shows ringing and
' recovery geometry in a map dialog. Panel events such as field focus, map requests, context-menu
' opening and recovery-list commands are passed on to methods of this control or raised again as
' the control's own events. Context-menu entries are enabled just before the menu opens, based on
' the loaded observation data and the number of selected recovery rows. Cached dialogs are
' disposed together with the control.
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DevExpress.XtraLayout
Imports NetTopologySuite.Geometries

Namespace BirdBase.DevEx
Partial Public Class ctlBirdBase
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Controls"

#End Region

#Region "Karte"

    ''' <summary>
    ''' Clears the find-point, line, polygon and point layers, then draws one of three cases, all in
    ''' SRID 4326. A given flight route is drawn alone as a blue line of width 2, and any points
    ''' passed with it are ignored. If both points are given, the ringing point is drawn red and the
    ''' recovery point blue. If only one is given, a plain Point becomes the map's find point, and
    ''' any other geometry is drawn red for ringing or green for recovery. The map then opens as a
    ''' modal dialog over the main window.
    ''' </summary>
    Private Sub ShowInMap(Optional ByVal PointBeringung As Geometry = Nothing, Optional ByVal PointWiederfund As Geometry = Nothing, Optional ByVal Flugstrecke As Geometry = Nothing)

        ' Returns before the wait cursor is set, so an empty call leaves the cursor unchanged.
        If PointBeringung Is Nothing And PointWiederfund Is Nothing And Flugstrecke Is Nothing Then Exit Sub

        ' The wait cursor stays on while the modal map is open and is reset only after ShowDialog
        ' returns.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.UseWaitCursor = True

        Dim Punkt As NetTopologySuite.Geometries.Point

        With Map
            .AllowEdit = False
            .MapControlModus = NORNERIO.MultiBaseCS.UserControls.clsMap.eMapControlModus.Anzeige
            .ClearGeometries(NORNERIO.MultiBaseCS.UserControls.clsMap.eGeometrieTypes.Fundpunkt)
            .ClearGeometries(NORNERIO.MultiBaseCS.UserControls.clsMap.eGeometrieTypes.Linie)
            .ClearGeometries(NORNERIO.MultiBaseCS.UserControls.clsMap.eGeometrieTypes.Polygon)
            .ClearGeometries(NORNERIO.MultiBaseCS.UserControls.clsMap.eGeometrieTypes.Punkt)

            If Flugstrecke Is Nothing Then
                If PointBeringung IsNot Nothing And PointWiederfund IsNot Nothing Then
                    .AddGeometrie(PointBeringung, 4326, System.Drawing.Color.Red, System.Drawing.Color.Black, 4, 50, True)
                    .AddGeometrie(PointWiederfund, 4326, System.Drawing.Color.Blue, System.Drawing.Color.Black, 4, 50, True)
                Else
                    ' Example: only a ringing Point at X=8.5, Y=53.1 leads to SetFundpunkt(8.5,
                    ' 53.1, 4326) rather than a coloured marker.
                    If PointBeringung IsNot Nothing Then
                        If TypeOf PointBeringung Is NetTopologySuite.Geometries.Point Then
                            Punkt = DirectCast(PointBeringung, NetTopologySuite.Geometries.Point)
                            .SetFundpunkt(Punkt.X, Punkt.Y, 4326)
                        Else
                            .AddGeometrie(PointBeringung, 4326, System.Drawing.Color.Red, System.Drawing.Color.Black, 4, 50, True)
                        End If
                    End If
                    If PointWiederfund IsNot Nothing Then
                        If TypeOf PointWiederfund Is NetTopologySuite.Geometries.Point Then
                            Punkt = DirectCast(PointWiederfund, NetTopologySuite.Geometries.Point)
                            .SetFundpunkt(Punkt.X, Punkt.Y, 4326)
                        Else
                            .AddGeometrie(PointWiederfund, 4326, System.Drawing.Color.Green, System.Drawing.Color.Black, 4, 50, True)
                        End If
                    End If
                End If
            Else
                .AddGeometrie(Flugstrecke, 4326, System.Drawing.Color.Blue, System.Drawing.Color.Blue, 2, 50, True)
            End If

            .ShowDialog(CType(_App.System.MainWindow, System.Windows.Forms.Form))
        End With

        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.UseWaitCursor = False

    End Sub

#End Region

#Region "Allgemein"

#Region "Locale Variablen"


#End Region

#Region "Eventhandler"

    Private Sub ContextMenuAllgemein_BeforePopup(sender As Object, e As System.EventArgs) Handles _ContextMenu_Allgemein.BeforePopup
        ' The flight-route entry needs both a ringing point and a route length above zero; a
        ' length of exactly 0.0 disables it even when a ringing point exists.
        _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_Karte_ShowInMapBeringung).Enabled = Beobachtungen.Beringung_Point IsNot Nothing
        _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_Karte_ShowInMapFlugstrecke).Enabled = Beobachtungen.Flugstrecke_Laenge > 0.0 AndAlso Beobachtungen.Beringung_Point IsNot Nothing
    End Sub

#End Region

#End Region

#Region "Panels"

    Private Sub Bereich_FeldFokussiert(ByVal Sender As Object, ByVal Hilfetext As String) Handles _
        Allgemein.FeldFokussiert,
        Ortsdaten.FeldFokussiert,
        Artangaben.FeldFokussiert,
        Statusangaben.FeldFokussiert,
        Biometrie.FeldFokussiert,
        Sonderkennzeichen.FeldFokussiert,
        Bemerkung.FeldFokussiert

        ' Focusing a field in any detail panel clears the recovery-list selection. The count check
        ' skips the clear when nothing is selected.
        If Wiederfunde.AnzahlAusgewaehlt > 0 Then
            Wiederfunde.Liste.AuswahlLeeren()
        End If

    End Sub
    Private Sub Allgemein_BeringungInKarte() Handles Allgemein.BeringungInKarte
        Me.ShowInMap_Beringung()
    End Sub

    Private Sub Allgemein_FlugstreckeInKarte() Handles Allgemein.FlugstreckeInKarte
        Me.ShowInMap_Flugstrecke()
    End Sub

    Private Sub Allgemein_MenueOeffnen(ByVal Punkt As System.Drawing.Point) Handles Allgemein.MenueOeffnen
        ' The click point is relative to the Allgemein panel, so it is converted to screen
        ' coordinates and then to this control's client coordinates before the popup opens with
        ' this control as its parent.
        _ContextMenu_Allgemein.ShowPopup(Me, Me.PointToClient(Allgemein.PointToScreen(Punkt)))
    End Sub

    Private Sub Artangaben_ShowArtensteckbrief(ByVal ID_Art As Integer) Handles Artangaben.ShowArtensteckbrief
        RaiseEvent ShowArtensteckbrief(ID_Art)
    End Sub

    Private Sub Artangaben_ArtChanged() Handles Artangaben.ArtChanged
        Me.RefreshButtons()
    End Sub

    Private Sub Ortsdaten_OrtBearbeiten() Handles Ortsdaten.OrtBearbeiten
        If Beobachtungen Is Nothing Then Exit Sub
        ' Editing the location needs an existing ringing record, whose location GUID is passed on;
        ' otherwise the request does nothing.
        If Beobachtungen.HasBeringung = False Then Exit Sub
        Me.EditOrt(Beobachtungen.Beringung.GUID_Ort)
    End Sub

    Private Sub Aliasliste_BeobachtungBearbeiten(ByVal GUID_Daten As String) Handles Aliasliste.BeobachtungBearbeiten
        Me.Wiederfund_Edit(GUID_Daten)
    End Sub

    Private Sub Aliasliste_AlsErstRingnummerFestlegen() Handles Aliasliste.AlsErstRingnummerFestlegen
        Me.SetSelectedAliasAsRingnummer()
    End Sub

    Private Sub Verweise_ZuNestverweisWechseln() Handles Verweise.ZuNestverweisWechseln
        Me.GotoSelectedNestverweis()
    End Sub

    Private Sub Verweise_NestverweisLoeschen() Handles Verweise.NestverweisLoeschen
        Me.DeleteSelectedNestverweis()
    End Sub

    Private Sub Verweise_OhneDoppelteGeaendert(ByVal OhneDoppelte As Boolean) Handles Verweise.OhneDoppelteGeaendert
        Me.IsRemoveDuplicateVerweise = OhneDoppelte
    End Sub

    Private Sub Wiederfunde_WiederfundAnlegen() Handles Wiederfunde.WiederfundAnlegen
        ' The new recovery takes the species from First_ID_Art of the loaded observations.
        Me.Wiederfund_Add(Beobachtungen.First_ID_Art, 0)
    End Sub

    Private Sub Wiederfunde_WiederfundBearbeiten(ByVal GUID_Daten As String) Handles Wiederfunde.WiederfundBearbeiten
        Me.Wiederfund_Edit(GUID_Daten)
    End Sub

    Private Sub Wiederfunde_SpaltenwahlOeffnen() Handles Wiederfunde.SpaltenwahlOeffnen
        Me.ShowColumnSelector()
    End Sub

    Private Sub Wiederfunde_SpalteEntfernen(ByVal Spaltenname As String) Handles Wiederfunde.SpalteEntfernen
        Me.RemoveColumn(Spaltenname)
    End Sub

    Private Sub Wiederfunde_NeuLaden() Handles Wiederfunde.NeuLaden
        ' Reloads the grid with the GUID_Daten value read through this control's default indexer.
        Me.FillDataGrid(True, Me("GUID_Daten"))
    End Sub

    Private Sub Wiederfunde_AuswahlGeaendert() Handles Wiederfunde.AuswahlGeaendert

        ' Selection changes that occur while a load is in progress neither refresh the details nor
        ' raise SelectionChanged.
        If _LoadInProgress = True Then Exit Sub

        Me.RefreshDetails()
        RaiseEvent SelectionChanged()

    End Sub

    Private Sub Wiederfunde_ListenmenueOeffnet(ByRef Cancel As Boolean) Handles Wiederfunde.ListenmenueOeffnet

        ' Despite its name, the second flag is true for one or more selected rows. Example: with
        ' two rows selected, delete and additional-data update stay enabled, while edit, map,
        ' location, letter print, ring-number changes and the code views are disabled. Cancel is
        ' never set, so the menu always opens.
        Dim EinEintragAusgewaehlt As Boolean = Wiederfunde.AnzahlAusgewaehlt = 1
        Dim MehrAlsEinEintragAusgewaehlt As Boolean = Wiederfunde.AnzahlAusgewaehlt > 0

        _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Edit).Enabled = EinEintragAusgewaehlt
        _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_Delete).Enabled = MehrAlsEinEintragAusgewaehlt
        _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_ShowInMap).Enabled = EinEintragAusgewaehlt
        _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Wiederfund_EditOrt).Enabled = EinEintragAusgewaehlt

        _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Update_ZusatzData).Enabled = MehrAlsEinEintragAusgewaehlt

        _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_Druck_ShowBriefdruck).Enabled = EinEintragAusgewaehlt

        _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_ChangeRingnummer_Home).Enabled = EinEintragAusgewaehlt
        _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_ChangeRingnummer_NotHome).Enabled = EinEintragAusgewaehlt

        _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_ShowCode_SDF).Enabled = EinEintragAusgewaehlt
        _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_ShowCode_SD4).Enabled = EinEintragAusgewaehlt
        _MenuHelferDataGridView.Eintrag(cMenu_DataGrid_ShowCode_Euring).Enabled = EinEintragAusgewaehlt

    End Sub

#End Region

#Region "LOKALE VARIABLEN"

#End Region

#Region "Eventhandler"

    ''' <summary>
    ''' Signatures of the events this control raises, such as SelectionChanged after a recovery
    ''' selection change and ShowArtensteckbrief with the species ID passed up from the species
    ''' panel.
    ''' </summary>
    Public Delegate Sub IsShowDetailsChangedEventHandler()
    Public Delegate Sub RingnummerChangedEventHandler()
    Public Delegate Sub SelectionChangedEventHandler()
    Public Delegate Sub ShowArtensteckbriefEventHandler(ByVal ID_Art As Integer)


    ''' <summary>
    ''' Runs when the control is disposed. The null-conditional calls skip any cached dialog that
    ''' was never created.
    ''' </summary>
    Private Sub ZwischengespeicherteDialogeFreigeben(sender As Object, e As EventArgs) Handles Me.Disposed
        _frmCreateBeobachtung?.Dispose()
        _frmSearchRing?.Dispose()
        _ColSelection?.Dispose()
    End Sub


#End Region


#Region "EnumMenuItemsId"

#End Region

End Class


End Namespace
