' Builds and drives the map form's ribbon status bar, holds the state for user drawing on the map,
' and manages the width of the place-search panel on the left of the splitter. Status fields are
' created once by the constructor and stored in a dictionary keyed by the bar enum. All later
' changes to captions, images and tooltips go through that dictionary, and ids that were never
' registered are silently ignored. The search panel width is read from the registry in 96-DPI
' units, scaled to device pixels and clamped, then written back in logical units. The splitter
' handlers and the save step do nothing until that restore has run.
Imports DevExpress.Data.Mask
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Ribbon
Imports NORNERIO.MultiBaseCS.Tables
Imports System.ComponentModel
Imports System.Text.Json
Imports NORNERIO.MultiBaseCS.PromptBuilder
Imports System.Text.Json.Serialization
Imports System.Runtime
Imports DevExpress.XtraEditors
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.WebTile.Kacheln
Imports NORNERIO.Standard.WebTile.Geometrie
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.Core


Namespace DevEx

    Partial Public Class frmMapWebTile
        Inherits DevExpress.XtraBars.Ribbon.RibbonForm

        ''' <summary>
        ''' Holds one entry per eBars id, filled by Statusfeld; registering an id twice replaces the
        ''' entry here, but the earlier item stays in the ribbon and the status bar.
        ''' </summary>
        Private ReadOnly _Statusfelder As New Dictionary(Of eBars, BarStaticItem)

        Private _MapFunction As clsMap.eMapFunction = clsMap.eMapFunction.Pan


#Region "User Drawing"

        Private _User_Points As New List(Of PunktLatLng)
        Private _User_Pen_Color As Color = Color.Red
        Private _User_Pen_DashStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Dash
        Private _User_Pen_Width As Integer = 2
        Private _User_Drawing As Boolean = False
        ''' <summary>
        ''' Starts at -1, a value no list index can have.
        ''' </summary>
        Private _User_Edit_Point_Index As Integer = -1
        Private _User_Edit_Points As New List(Of clsMap.udtEditPoint)
        Private _User_Edit_LastMode As clsMap.eMapFunction = clsMap.eMapFunction.Pan

#End Region

#Region "Statusleiste"

#End Region

        ''' <summary>
        ''' The drawing and display flags are set before InitializeComponent. The search-panel,
        ''' ribbon-wrapper and status-bar steps come after it, because they use SplitterMain,
        ''' RibbonControl and RibbonStatusBar.
        ''' </summary>
        Public Sub New()
            MapControlModus = clsMap.eMapControlModus.Fundpunktanzeige
            AllowUserDrawOnlyOne = True
            AllowUserDrawRects = False
            AllowUserDrawPolygons = False
            AllowUserDrawPoints = False
            AllowUserDrawLines = False
            IsShowBundeslaender = True

            InitializeComponent()

            OrtssucheSichtbar = False
            _Ribbon = New clsRibbon(RibbonControl)
            Create_ModulRibbonButtons()
            BuildStatusBar()
        End Sub


#Region "Statusleiste"

        ''' <summary>
        ''' Reading an unregistered id gives an empty string, and writing to one does nothing.
        ''' </summary>
        Private Property StatusText(Id As eBars) As String
            Get
                Dim BarField As BarStaticItem = Nothing
                If _Statusfelder.TryGetValue(Id, BarField) Then
                    Return BarField.Caption
                Else
                    Return ""
                End If
            End Get
            Set
                Dim BarField As BarStaticItem = Nothing
                If _Statusfelder.TryGetValue(Id, BarField) Then
                    BarField.Caption = Value
                End If
            End Set
        End Property

        Private Sub BuildStatusBar()

            ' Returns early on a second call, so the status bar is never filled twice with
            ' duplicate items.
            If _Statusfelder.Count > 0 Then
                Exit Sub
            End If

            Dim R As New clsRessourcen
            Statusfeld(eBars.Connection, 24, "Kartenquelle", "Kartenquelle")
            Statusfeld(eBars.CacheDataBase, 24, "Kartencache", "Kartencache")
            Statusfeld(eBars.Referenzsystem, 300, "Referenzsystem", "Referenzsystem der Karte")
            ' Passes the constant as a logical width, scaled like the other fixed widths.
            Statusfeld(eBars.RasterItem, cOrtssucheBreiteHoechstProzent, "Rasterfeld", "Rasterfeld unter dem Mauszeiger")
            Statusfeld(eBars.Coordinates, 210, "Koordinaten", "Koordinaten unter dem Mauszeiger")
            Statusfeld(eBars.Map, 0, "Kartenanbieter", "Kartenanbieter (anklicken öffnet die Copyright-Seite)", True)

            Statusfeld(eBars.Region, 119, "Bundesland", "Aktuelles Bundesland")

            ' Keeps the item in _LetzteURLFeld as well as in the dictionary, so it can be reached
            ' directly later.
            _LetzteURLFeld = Statusfeld(eBars.LetzteURL, 26, "Kartenherkunft", "Herkunft des Kartenbildes anzeigen", True)
            StatusBild(eBars.LetzteURL, R.GetImage(eIcons16.Informationen))
            StatusHinweis(eBars.LetzteURL, "Kartenherkunft", "Zeigt, woher das Kartenbild kommt, und bei WMS die zuletzt gestellte Anfrage.")

        End Sub

        ''' <summary>
        ''' The item id is the base constant plus the enum value, and the Tag carries the same enum
        ''' value. A positive Breite gives a fixed width in logical pixels, scaled for DPI: for
        ''' example, 24 at 144 DPI becomes 36 device pixels. Any other value makes the field
        ''' spring-sized. The item must be added both to the ribbon's item collection and to the
        ''' status bar links before it shows.
        ''' </summary>
        Private Function Statusfeld(ByVal Id As eBars, ByVal Breite As Integer, ByVal Name As String, ByVal Beschreibung As String, Optional ByVal Klickbar As Boolean = False) As BarStaticItem
            Dim BarField As New BarStaticItem With {
                .Caption = "",
                .Id = cStatusfeld_Basis + CInt(Id),
                .Name = "status_" & Id.ToString(),
                .Tag = New clsRibbonTag With {.MenuConstants = CInt(Id)},
                .PaintStyle = BarItemPaintStyle.CaptionGlyph,
                .AccessibleName = Name,
                .AccessibleDescription = Beschreibung,
                .AccessibleRole = AccessibleRole.StaticText
            }

            If Breite > 0 Then
                BarField.AutoSize = BarStaticItemSize.None
                BarField.Width = LogicalToDeviceUnits(Breite)
            Else
                BarField.AutoSize = BarStaticItemSize.Spring
            End If

            If Klickbar Then
                AddHandler BarField.ItemClick, AddressOf Statusleiste_Clicked
            End If

            RibbonControl.Items.Add(BarField)
            RibbonStatusBar.ItemLinks.Add(BarField)
            _Statusfelder(Id) = BarField
            Return BarField
        End Function

        ''' <summary>
        ''' Does nothing for an id that has no field.
        ''' </summary>
        Private Sub StatusBild(ByVal Id As eBars, ByVal Bild As Image)
            Dim BarField As BarStaticItem = Nothing
            If _Statusfelder.TryGetValue(Id, BarField) Then
                BarField.ImageOptions.Image = Bild
            End If
        End Sub

        ''' <summary>
        ''' Each call builds a new tooltip that replaces the previous one. The body line is added
        ''' only when Text is not empty, so a call with just a title shows the title alone.
        ''' </summary>
        Private Sub StatusHinweis(ByVal Id As eBars, ByVal Titel As String, Optional ByVal Text As String = "")
            Dim BarField As BarStaticItem = Nothing
            If _Statusfelder.TryGetValue(Id, BarField) Then
                Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()

                SuperToolTip1.Items.AddTitle(Titel)
                If Text <> "" Then
                    SuperToolTip1.Items.Add(Text)
                End If

                BarField.SuperTip = SuperToolTip1
            End If
        End Sub

        Private Sub Statusleiste_Clicked(sender As Object, e As ItemClickEventArgs)
            Select Case clsBars.GetId(e)
                Case eBars.Copyright, eBars.Map
                    If _CopyRightURL.Trim <> "" Then
                        clsProzess.Oeffnen(_CopyRightURL.Trim())
                    End If
                Case eBars.LetzteURL
                    ShowLastURL()
            End Select
        End Sub


#End Region

#Region "Größe der Ortssuche"

        ''' <summary>
        ''' Counts as visible only while both panels are shown; hiding it leaves just Panel2, the
        ''' map side.
        ''' </summary>
        Private Property OrtssucheSichtbar As Boolean
            Get
                Return SplitterMain.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Both
            End Get
            Set(value As Boolean)
                SplitterMain.PanelVisibility = If(value, DevExpress.XtraEditors.SplitPanelVisibility.Both, SplitPanelVisibility.Panel2)
            End Set
        End Property

        Private ReadOnly Property OrtssucheMindestbreite As Integer
            Get
                Return LogicalToDeviceUnits(cOrtssucheBreite)
            End Get
        End Property

        Private ReadOnly Property OrtssucheHoechstbreite As Integer
            Get
                ' The upper limit is 375 logical pixels, scaled for the current DPI.
                Return LogicalToDeviceUnits(375)
            End Get
        End Property

        ''' <summary>
        ''' Clamps a device-pixel width into the allowed range. At 96 DPI a request of 500 gives
        ''' 375, and anything below the minimum is raised to it.
        ''' </summary>
        Private Function OrtssucheBreiteBegrenzen(Breite As Integer) As Integer
            Return Math.Max(OrtssucheMindestbreite, Math.Min(OrtssucheHoechstbreite, Breite))
        End Function

        ''' <summary>
        ''' Falls back to the default when the stored setting is not an integer. The stored value is
        ''' logical, so it is scaled before clamping. Setting the flag at the end turns on the
        ''' splitter handlers and saving.
        ''' </summary>
        Private Sub OrtssucheBreiteHerstellen()
            Dim Wert As Integer = cOrtssucheBreite
            If Not Integer.TryParse(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "Ortssuche_Breite", cOrtssucheBreite), Wert) Then
                Wert = cOrtssucheBreite
            End If
            SplitterMain.Panel1.MinSize = OrtssucheMindestbreite
            SplitterMain.SplitterPosition = OrtssucheBreiteBegrenzen(LogicalToDeviceUnits(Wert))
            _OrtssucheBreiteHergestellt = True
        End Sub

        Private Sub OrtssucheBreiteMerken()
            ' Skips saving before the restore has run, so the stored width is not overwritten by
            ' the designer default.
            If Not _OrtssucheBreiteHergestellt Then
                Return
            End If
            ' Converts device pixels back to 96-DPI units: for example, position 450 at 144 DPI is
            ' saved as 300.
            Dim Wert As Integer = SplitterMain.SplitterPosition * 96 / DeviceDpi
            _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "Ortssuche_Breite", Wert)
        End Sub

        ''' <summary>
        ''' Cancels a drag past the maximum while it is in progress; the minimum is enforced by
        ''' Panel1.MinSize.
        ''' </summary>
        Private Sub SplitterMain_SplitterMoving(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.SplitMovingEventArgs) Handles SplitterMain.SplitterMoving
            If Not _OrtssucheBreiteHergestellt Then Return
            If e.CurrentPosition > OrtssucheHoechstbreite Then
                e.Cancel = True
            End If
        End Sub

        ''' <summary>
        ''' Pulls the position back into range after any change. Setting it raises this event again,
        ''' but the value is then in range, so the handler does not loop.
        ''' </summary>
        Private Sub SplitterMain_SplitterPositionChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles SplitterMain.SplitterPositionChanged
            If Not _OrtssucheBreiteHergestellt Then Return
            Dim Soll = OrtssucheBreiteBegrenzen(SplitterMain.SplitterPosition)
            If Soll <> SplitterMain.SplitterPosition Then
                SplitterMain.SplitterPosition = Soll
            End If
        End Sub

        ''' <summary>
        ''' Escape first hides the search panel and only closes the form once the panel is hidden.
        ''' Returning True consumes the key.
        ''' </summary>
        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            If keyData = Keys.Escape Then
                If OrtssucheSichtbar Then
                    OrtssucheSichtbar = False
                Else
                    Close()
                End If
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        End Function


#End Region

    End Class
End Namespace
