' Resets and drives the filter inputs of the list filter control. ClearFilters puts every input
' back to its neutral value, and one shared key handler applies the filter on Ctrl+Enter or resets
' only the input that raised Delete. The buttons clear the filters, refresh the combos or pop up a
' menu of filter fields whose check marks are read from the control's indexer each time it opens.
' Neutral values follow one scheme: a placeholder text plus a cleared Tag, Guid.Empty text, "0",
' "-1" for the flag filter, or empty text. The Delete branch repeats the same values, so a changed
' neutral value must be changed in both places.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Enumerations
Imports NORNERIO.MultiBaseCS.Controls
Imports NORNERIO.MultiBaseCS.ProjektManagement
Imports ComponentFactory.Krypton.Windows
Imports NORNERIO.Standard
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports DevExpress.Utils.Extensions
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class ctlListeFilter
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The numeric values are used, converted to text, as the Name keys of the filter-field menu
    ''' items, so Ortsbezeichnung = 5 is looked up as item "5"; renumbering a member breaks that
    ''' lookup for its menu item.
    ''' </summary>
    Public Enum eFilterFields
        Art = 1
        Gruppe = 2
        Datum = 3
        Jahr = 4
        Ortsbezeichnung = 5
        Ortszuordnung = 6
        RaeumlicheEinheit = 7
        Beobachter = 8
        Nachweistyp = 9
        Qualitaet = 10
        Herkunft = 11
        Einheit = 12
        Zusatzmodul = 13
        Bestimmer = 14
        Reproduktion = 15
        Verhalten = 16
        Quelle = 17
        Sammlung = 18
        Herausgabe = 19
        Verwendung = 20
        WeitereBeobachter = 21
        MTB = 22
        Toleranz = 23
        Biotop = 24
        Quartier = 25
        Region = 26
        Fundtyp = 27
        Geschlecht = 28
        Bemerkung = 29
        Anzahl_Min = 30
        Anzahl_Max = 31
        Anzahl_Maennlich = 32
        Anzahl_Weiblich = 33
        Anzahl_Bluehend = 34
        Anzahl_NichtBluehend = 35
        GeprueftVon = 36
        GeprueftAm = 37
        GeprueftInfo = 38
        Filtermarkierung = 39
    End Enum


    ''' <summary>
    ''' Each input is set directly, with no check of its current value, so calling this on already
    ''' cleared inputs is harmless and simply writes the same neutral values again.
    ''' </summary>
    Public Sub ClearFilters()
        ' These four inputs hold a selection in Tag besides the shown text, so both are reset;
        ' resetting only Value would leave the earlier Tag content attached to the input.
        txtOrtszuordnung.Value = "- keine Auswahl -"
        txtOrtszuordnung.Tag = Nothing
        txtArt.Value = "- keine Auswahl -"
        txtArt.Tag = Nothing
        txtGruppe.Value = "- keine Auswahl -"
        txtGruppe.Tag = Nothing
        txtAdministrativeEinheit.Value = "- keine Auswahl -"
        txtAdministrativeEinheit.Tag = Nothing


        ' Inputs reset to the text form of Guid.Empty use an all-zero Guid as their "nothing
        ' chosen" value rather than an empty string.
        txtBeobachter.Value = Guid.Empty.ToString
        txtEinheit.Value = "0"
        txtHerkunft.Value = Guid.Empty.ToString
        txtNachweisTyp.Value = "0"
        txtOrtsbezeichnung.Value = ""
        txtQualitaet.Value = "0"


        txtDatum.Value = ""
        txtGeprueftAm.Value = ""
        txtGeprueftInfo.Value = ""

        txtJahr.Value = ""
        txtZusatzmodul.Value = "0"

        txtBestimmer.Value = Guid.Empty.ToString
        txtGeprueftVon.Value = Guid.Empty.ToString
        ' The flag filter is the only input whose neutral value is "-1" instead of "0" or empty
        ' text.
        txtFlagFilter.Value = "-1"

        txtReproduktion.Value = "0"
        txtVerhalten.Value = "0"
        txtQuelle.Value = ""
        txtSammlung.Value = Guid.Empty.ToString
        txtHerausgabe.Value = "0"
        txtVerwendung.Value = "0"
        txtWeitereBeobachter.Value = ""

        txtMTB.Value = ""
        txtToleranz.Value = "0"
        txtBiotop.Value = ""
        txtQuartier.Value = "0"
        txtRegion.Value = ""

        txtBemerkung.Value = ""
        txtGeschlecht.Value = "0"
        txtFundtyp.Value = "0"
        txtAnzahl_Min.Value = ""
        txtAnzahl_Max.Value = ""
        txtAnzahl_Maennlich.Value = ""
        txtAnzahl_Weiblich.Value = ""
        txtAnzahl_Bluehend.Value = ""
        txtAnzahl_NichtBluehend.Value = ""
    End Sub

    ''' <summary>
    ''' One handler serves the control's own KeyDown and the ControlKeyDown event of every filter
    ''' input; sender tells which input fired. Despite the name it reacts to key-down events, not
    ''' key presses.
    ''' </summary>
    Private Sub ctlListeFilter_KeyPress(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown, txtArt.ControlKeyDown, txtGruppe.ControlKeyDown,
            txtHerkunft.ControlKeyDown, txtZusatzmodul.ControlKeyDown, txtDatum.ControlKeyDown, txtGeprueftAm.ControlKeyDown, txtNachweisTyp.ControlKeyDown,
            txtQualitaet.ControlKeyDown, txtEinheit.ControlKeyDown, txtGeprueftInfo.ControlKeyDown,
            txtOrtsbezeichnung.ControlKeyDown, txtOrtszuordnung.ControlKeyDown, txtAdministrativeEinheit.ControlKeyDown, txtFlagFilter.ControlKeyDown, txtFundtyp.ControlKeyDown, txtAnzahl_NichtBluehend.ControlKeyDown,
            txtAnzahl_Bluehend.ControlKeyDown, txtGeschlecht.ControlKeyDown, txtAnzahl_Weiblich.ControlKeyDown, txtAnzahl_Maennlich.ControlKeyDown, txtAnzahl_Max.ControlKeyDown, txtAnzahl_Min.ControlKeyDown,
            txtQuartier.ControlKeyDown, txtBiotop.ControlKeyDown, txtRegion.ControlKeyDown, txtMTB.ControlKeyDown, txtToleranz.ControlKeyDown,
             txtSammlung.ControlKeyDown, txtQuelle.ControlKeyDown, txtVerwendung.ControlKeyDown, txtHerausgabe.ControlKeyDown, txtVerhalten.ControlKeyDown, txtReproduktion.ControlKeyDown, txtWeitereBeobachter.ControlKeyDown,
            txtBemerkung.ControlKeyDown, txtBeobachter.ControlKeyDown, txtGeprueftVon.ControlKeyDown, txtBestimmer.ControlKeyDown, txtJahr.ControlKeyDown

        Select Case e.KeyCode
            Case Keys.Enter
                ' Only Ctrl+Enter applies the filter; a plain Enter falls through unhandled.
                ' Setting Handled stops further processing of that key.
                If e.Control Then
                    DoSetFilter()
                    e.Handled = True
                End If
            ' Each If compares sender by reference, so at most one block runs. When the key
            ' arrives through the control's own KeyDown, no block matches and nothing is reset.
            Case Keys.Delete
                ' The reset values here mirror those in ClearFilters input by input, e.g. Delete
                ' in txtEinheit gives "0" and in txtMTB gives empty text.
                If sender Is txtOrtszuordnung Then
                    txtOrtszuordnung.Value = "- keine Auswahl -"
                    txtOrtszuordnung.Tag = Nothing
                End If
                If sender Is txtArt Then
                    txtArt.Value = "- keine Auswahl -"
                    txtArt.Tag = Nothing
                End If
                If sender Is txtGruppe Then
                    txtGruppe.Value = "- keine Auswahl -"
                    txtGruppe.Tag = Nothing
                End If
                If sender Is txtAdministrativeEinheit Then
                    txtAdministrativeEinheit.Value = "- keine Auswahl -"
                    txtAdministrativeEinheit.Tag = Nothing
                End If
                If sender Is txtBeobachter Then
                    txtBeobachter.Value = Guid.Empty.ToString
                End If
                If sender Is txtGeprueftVon Then
                    txtGeprueftVon.Value = Guid.Empty.ToString
                End If
                ' Matches the "-1" neutral value used for this input in ClearFilters.
                If sender Is txtFlagFilter Then
                    txtFlagFilter.Value = "-1"
                End If
                If sender Is txtEinheit Then
                    txtEinheit.Value = "0"
                End If
                If sender Is txtHerkunft Then
                    txtHerkunft.Value = Guid.Empty.ToString
                End If
                If sender Is txtNachweisTyp Then
                    txtNachweisTyp.Value = "0"
                End If
                If sender Is txtQualitaet Then
                    txtQualitaet.Value = "0"
                End If
                If sender Is txtBestimmer Then
                    txtBestimmer.Value = Guid.Empty.ToString
                End If
                If sender Is txtReproduktion Then
                    txtReproduktion.Value = "0"
                End If
                If sender Is txtVerhalten Then
                    txtVerhalten.Value = "0"
                End If
                If sender Is txtQuelle Then
                    txtQuelle.Value = ""
                End If
                If sender Is txtSammlung Then
                    txtSammlung.Value = Guid.Empty.ToString
                End If
                If sender Is txtHerausgabe Then
                    txtHerausgabe.Value = "0"
                End If
                If sender Is txtVerwendung Then
                    txtVerwendung.Value = "0"
                End If
                If sender Is txtToleranz Then
                    txtToleranz.Value = "0"
                End If
                If sender Is txtBiotop Then
                    txtBiotop.Value = ""
                End If
                If sender Is txtQuartier Then
                    txtQuartier.Value = "0"
                End If
                If sender Is txtRegion Then
                    txtRegion.Value = ""
                End If
                If sender Is txtBemerkung Then
                    txtBemerkung.Value = ""
                End If

                If sender Is txtFundtyp Then
                    txtFundtyp.Value = "0"
                End If
                If sender Is txtGeschlecht Then
                    txtGeschlecht.Value = "0"
                End If
                If sender Is txtAnzahl_Min Then
                    txtAnzahl_Min.Value = ""
                End If
                If sender Is txtAnzahl_Max Then
                    txtAnzahl_Max.Value = ""
                End If
                If sender Is txtAnzahl_Maennlich Then
                    txtAnzahl_Maennlich.Value = ""
                End If
                If sender Is txtAnzahl_Weiblich Then
                    txtAnzahl_Weiblich.Value = ""
                End If
                If sender Is txtAnzahl_Bluehend Then
                    txtAnzahl_Bluehend.Value = ""
                End If
                If sender Is txtAnzahl_NichtBluehend Then
                    txtAnzahl_NichtBluehend.Value = ""
                End If
                If sender Is txtDatum Then
                    txtDatum.Value = ""
                End If
                If sender Is txtGeprueftAm Then
                    txtGeprueftAm.Value = ""
                End If
                If sender Is txtGeprueftInfo Then
                    txtGeprueftInfo.Value = ""
                End If
                If sender Is txtJahr Then
                    txtJahr.Value = ""
                End If
                If sender Is txtOrtsbezeichnung Then
                    txtOrtsbezeichnung.Value = ""
                End If
                If sender Is txtZusatzmodul Then
                    txtZusatzmodul.Value = "0"
                End If
                If sender Is txtMTB Then
                    txtMTB.Value = ""
                End If
                If sender Is txtWeitereBeobachter Then
                    txtWeitereBeobachter.Value = ""
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Open combos are closed before the values are reset, then every filter input is cleared in
    ''' one call.
    ''' </summary>
    Private Sub cmdClearFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClearFilter.Click
        CloseCombos()
        ClearFilters()
    End Sub

    ''' <summary>
    ''' The True argument is passed through unchanged to RefreshCombos.
    ''' </summary>
    Private Sub cmdRefreshCombos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdRefreshCombos.Click
        RefreshCombos(True)
    End Sub

    Private Sub cmdFilterFields_Click(sender As Object, e As EventArgs) Handles cmdFilterFields.Click
        ' The point is built from HeaderMain's Left, Width and Top, 5 pixels in from the right and
        ' 24 below the top, then turned into screen coordinates. With Left 10, Width 200 and Top 0
        ' it starts as (205, 24) before conversion.
        Dim MenuPoint As Point
        MenuPoint = New Point(HeaderMain.Left + HeaderMain.Width - 5, HeaderMain.Top + 24)
        MenuPoint = HeaderMain.PointToScreen(MenuPoint)
        ' BelowLeft opens the menu below the point and extends it to the left, so it stays under
        ' the header's right end.
        _ContextMenu_FilterFields.Show(MenuPoint, ToolStripDropDownDirection.BelowLeft)


    End Sub

    ''' <summary>
    ''' Check marks are refreshed on every opening, so they show the control's current per-field
    ''' state rather than what was shown last time.
    ''' </summary>
    Private Sub _ContextMenu_FilterFields_Opening(sender As Object, e As CancelEventArgs) Handles _ContextMenu_FilterFields.Opening
        ' Enum.GetValues yields each eFilterFields member once, so every field whose menu item
        ' exists gets its check mark set.
        Dim Values As Array = [Enum].GetValues(GetType(ctlListeFilter.eFilterFields))
        For Each FilterField As ctlListeFilter.eFilterFields In Values
            ' The item is looked up by the member's number as text; a missing item gives Nothing
            ' and is skipped below. The CType requires any found item to be a ToolStripMenuItem.
            Dim menuButton As ToolStripMenuItem = CType(_ContextMenu_FilterFields.Items(CInt(FilterField).ToString), ToolStripMenuItem)
            If menuButton IsNot Nothing Then
                ' The control's default indexer takes a filter field and its result is used as the
                ' Boolean check state.
                menuButton.Checked = Me(FilterField)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Handlers of this delegate receive the filter query as a single string.
    ''' </summary>
    Public Delegate Sub SetFilterEventHandler(ByVal QueryText As String)

End Class
