' Declares the designer-side part of a Krypton-based edit form: its input and filter controls,
' headers, panels and button specs as WithEvents fields, plus private state for a clsAufnahme, a
' clsBeobachtung and a separate juvenile clsBeobachtung. The constructor builds the form through
' InitializeComponent. Dispose releases the designer component container before handing off to the
' base form. In this part the state fields are only declared, so code reading them must expect
' Nothing, empty strings, False and zero until something assigns them.
Option Explicit On

Imports NORNERIO.MultiBaseCS.BaseClasses

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmEditFischkataster
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods subscribe to these controls' events with Handles clauses, and
    ''' reassigning one of these fields moves those subscriptions to the newly assigned control.
    ''' </summary>
    Friend WithEvents txtAnzahl_80_90 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_45_50 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_40_45 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_55_60 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_50_55 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_37 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_36 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_40 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_38 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_39 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_34 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_35 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_31 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_33 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahl_32 As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents HeaderMain As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtMasseKgGesamt As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtQualitaet As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents PanelBemerkungIntern As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdFanglisteClear As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents HeaderVerteilung As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents cmdBemerkungDummy As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents cmdLock As ComponentFactory.Krypton.Toolkit.ButtonSpecAny
    Friend WithEvents tlpMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents panMainLeft As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtGrenzlaenge As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlGesamtAdultJuvenil As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlGesamt As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents panMainCenter As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents HeaderDatenGruppe As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtAnzahlWeiblich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtAnzahlMaennlich As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents HeaderDatenBeobachtung As ComponentFactory.Krypton.Toolkit.KryptonHeader
    Friend WithEvents txtReproduktion As NORNERIO.Standard.Controls.FilterTextBox
    Friend WithEvents txtVerhalten As NORNERIO.Standard.Controls.FilterTextBox

    ''' <summary>
    ''' Both observation fields and the recording field start as Nothing, so any use must test them
    ''' for Nothing before calling members on them.
    ''' </summary>
    Private _Beobachtung As clsBeobachtung = Nothing
    Private _Beobachtung_Juvenil As clsBeobachtung = Nothing
    Private _Aufnahme As clsAufnahme = Nothing

    ''' <summary>
    ''' All four flags start False, so the form begins unlocked, not write-protected, not
    ''' initialised and not loading.
    ''' </summary>
    Private _IsInit As Boolean = False
    Private _LoadingInProgress As Boolean = False
    Private _IsWriteProtected As Boolean = False
    Private _IsLocked As Boolean = False

    ''' <summary>
    ''' The GUID fields start as empty strings rather than Nothing, so String members such as Length
    ''' can be called on them before assignment.
    ''' </summary>
    Private _GUID_Daten As String = ""
    Private _GUID_Daten_Juvenil As String = ""
    Private _GUID_Daten_Locked As String = ""
    ''' <summary>
    ''' The species id and both counts start at zero, which is therefore the value any reader sees
    ''' before assignment.
    ''' </summary>
    Private _ID_Art As Integer = 0
    Private _Anzahl_Juvenil As Integer = 0
    Private _Anzahl_Adult As Integer = 0

#Region "Initialisation / Finalization"
    ''' <summary>
    ''' Any code added to the constructor belongs after InitializeComponent, so that it runs against
    ''' the designer-built controls.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' With disposing False this is the finalizer path, so managed components are left
            ' alone, and a Nothing container is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

End Class
