' Holds the designer half of a Krypton-based edit form. Its Dispose override releases the
' designer's component container before handing off to the base form. The WithEvents fields
' reference the panels, header groups, buttons, masked date box, checkbox and filter and input
' boxes on the form. A member region adds private state: an application object, helper and
' observation objects, two GUID strings, an initial Ringnummer string, a display mode and two menu
' identifiers.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace BatBase

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Public Class frmEditWiederfund

        Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

        'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' The container is disposed only on an explicit Dispose call, when disposing is True.
            ' During finalization, other managed objects may already be collected, so they are
            ' left alone.
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
            End If
            ' Base disposal runs in every case and after the container, so the form's own
            ' resources are released whether or not components existed.
            MyBase.Dispose(disposing)
        End Sub

        'Wird vom Windows Form-Designer benötigt.
        Private components As System.ComponentModel.IContainer

        ''' <summary>
        ''' Because these fields are WithEvents, handlers declared with Handles follow the field.
        ''' Assigning a new control detaches them from the old instance and attaches them to the new
        ''' one.
        ''' </summary>
        Friend WithEvents PanelLeft As ComponentFactory.Krypton.Toolkit.KryptonPanel
        Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
        Friend WithEvents txtReproduktion As NORNERIO.Standard.Controls.FilterTextBox
        Friend WithEvents cmdBeringungsdatum As ComponentFactory.Krypton.Toolkit.KryptonButton
        Friend WithEvents txtBeringungsdatum As ComponentFactory.Krypton.Toolkit.KryptonMaskedTextBox
        Friend WithEvents lblBeringungsdatum As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Friend WithEvents txtUnterarmlaenge As NORNERIO.Standard.Controls.Eingabe
        Friend WithEvents txtMasse As NORNERIO.Standard.Controls.Eingabe
        Friend WithEvents txtArt As NORNERIO.Standard.Controls.FilterTextBox
        Friend WithEvents txtOrt As NORNERIO.Standard.Controls.FilterTextBox
        Friend WithEvents txtBeringer As NORNERIO.Standard.Controls.FilterTextBox
        Friend WithEvents txtAktuellerZustand As NORNERIO.Standard.Controls.FilterTextBox
        Friend WithEvents txtKoerperseite As NORNERIO.Standard.Controls.FilterTextBox
        Friend WithEvents txtVerletzung As NORNERIO.Standard.Controls.FilterTextBox
        Friend WithEvents txtZustand As NORNERIO.Standard.Controls.FilterTextBox
        Friend WithEvents txtHabitat As NORNERIO.Standard.Controls.FilterTextBox
        Friend WithEvents txtQuartier As NORNERIO.Standard.Controls.FilterTextBox
        Friend WithEvents txtRingnummer As NORNERIO.Standard.Controls.Eingabe
        Friend WithEvents txtBiotop As NORNERIO.Standard.Controls.FilterTextBox
        Friend WithEvents PanelRight As ComponentFactory.Krypton.Toolkit.KryptonPanel
        Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
        Friend WithEvents KryptonHeaderGroup3 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
        Friend WithEvents txtUnklareMeldung As NORNERIO.Standard.Controls.FilterTextBox
        Friend WithEvents chkKarteSended As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
        Friend WithEvents KryptonHeaderGroup2 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
        ''' <summary>
        ''' These ButtonSpecHeaderGroup entries are buttons drawn in a header group's header bar
        ''' rather than standalone controls in a Controls collection.
        ''' </summary>
        Friend WithEvents cmdRefresh As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Friend WithEvents cmdDummy2 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Friend WithEvents cmdDummy1 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Friend WithEvents txtNachweistyp As NORNERIO.Standard.Controls.FilterTextBox
        Friend WithEvents txtGeschlecht As NORNERIO.Standard.Controls.FilterTextBox
        Friend WithEvents txtAlter As NORNERIO.Standard.Controls.FilterTextBox
        Friend WithEvents txtLaenge5Finger As NORNERIO.Standard.Controls.Eingabe

#Region "Membervariables und Konstante"

        ''' <summary>
        ''' Being a Const, this value is compiled into every place that uses it.
        ''' </summary>
        Private Const cID_Modul As Integer = 13

        Private _App As clsApplication

        Private _BatBaseFunctions As clsBatBaseFunctions

        ''' <summary>
        ''' Both GUID values are kept as String rather than Guid, so any comparison between them is
        ''' a text comparison.
        ''' </summary>
        Private _GUID_Daten As String
        Private _GUID_Daten_Duplicate As String

        Private _Init_Ringnummer As String

        Private _Beringung As clsBatBaseBeobachtung
        Private _CheckBeobachtung As clsCheckBatBaseBeobachtung

        Private _ArtDisplayModus As BaseClasses.clsEnums.eArtDisplayModus

        ''' <summary>
        ''' The two menu constants differ, at 100001 and 100002, so code can tell the two menu
        ''' entries apart by comparing an item's identifier with them. They must stay unique.
        ''' </summary>
        Private Const cMenu_Datum_Heute As Integer = 100001
        Private Const cMenu_Datum_Calender As Integer = 100002

#End Region

    End Class

End Namespace
