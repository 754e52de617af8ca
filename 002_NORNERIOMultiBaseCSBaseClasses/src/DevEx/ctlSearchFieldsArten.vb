' An options page that mirrors seventeen search-field checkboxes to the flags of a
' clsSearchFieldsArten settings object. LoadData builds or reattaches that object once and copies
' its flags into the checkboxes while Laedt is set, so the change handler ignores these updates.
' Each later user toggle records a change and writes all checkboxes back into the object. Store
' persists the object only when a change was recorded, and Synonyme adds search keywords for some
' of the checkboxes.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout

Namespace DevEx
Public Class ctlSearchFieldsArten
    Inherits BaseClasses.DevEx.ctlOptionsseite

    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Suchfelder Artenauswahl"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol As eIcons32
        Get
            Return eIcons32.Artenbuch
        End Get
    End Property


    Private _Options As clsSearchFieldsArten = Nothing
    ''' <summary>
    ''' Set after the first successful load so that later LoadData calls return early and do not
    ''' overwrite unsaved checkbox edits with stored values.
    ''' </summary>
    Private _Gelesen As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(Application As clsApplication)
        InitializeComponent()
        Me.Application = Application
    End Sub


    Public Overrides Sub LoadData()

        If _Gelesen Then Return

        ' Without App no settings object can be built, and _Gelesen stays False, so a later call
        ' with App set loads normally.
        If Me.App Is Nothing Then Return
        If _Options Is Nothing Then
            _Options = New clsSearchFieldsArten(Me.App)
        Else
            ' A reused settings object keeps its flags but is pointed at the current App.
            _Options.Application = Me.App
        End If
        ' Laedt makes ControlChanged return at once while the checkboxes are filled below;
        ' otherwise each assignment would mark the page as changed.
        Me.Laedt = True

        Me.chkSystemCode.Checked = _Options.UseSystemCode
        Me.chkSynonyme.Checked = _Options.UseSynonyme
        Me.chkArtWissenschaftlich.Checked = _Options.UseArtWissenschaftlich
        Me.chkCodeEU.Checked = _Options.UseCode_EU
        Me.chkArtKuerzelBatBase.Checked = _Options.UseArtKuerzelBatBase
        Me.chkBfNCode.Checked = _Options.UseBfN_Code
        Me.chkEuring.Checked = _Options.UseEuring
        Me.chkEUNomen.Checked = _Options.UseEUNomen
        Me.chkArtKuerzel.Checked = _Options.UseArtKuerzel
        Me.chkSysCode.Checked = _Options.UseSysCode
        Me.chkAutor.Checked = _Options.UseAutor
        Me.chkArtKuerzelGattungArt.Checked = _Options.UseKuerzelGattungArt
        Me.chkArtBirdBase.Checked = _Options.UseArtBirdBase
        Me.chkArtWissenschaftlichUntergattung.Checked = _Options.UseArtSubgenus
        Me.chkArtDeutsch.Checked = _Options.UseArtDeutsch
        Me.chkwwSysCode.Checked = _Options.UseWWSysCode
        Me.chkArtGerman.Checked = _Options.UseArtGerman

        Me.Laedt = False
        _Gelesen = True
    End Sub

    Public Overrides Sub Store()
        ' Nothing was loaded, so there is nothing to persist.
        If _Options Is Nothing Then Return
        If Me.HasChanged = False Then Return
        _Options.Store()
        ' Clearing the change mark makes repeated Store calls do nothing until the user toggles a
        ' checkbox again.
        Me.VergissAenderung()
    End Sub

    Protected Overrides Function Synonyme() As System.Collections.Generic.Dictionary(Of String, String)
        ' Keys are control names and values are space-separated search words; Dictionary.Add
        ' throws if the base table already holds one of these keys.
        Dim SY As Dictionary(Of String, String) = MyBase.Synonyme()

        SY.Add("chkArtWissenschaftlich", "lateinisch Taxon Gattung Spezies Nomenklatur")
        SY.Add("chkArtWissenschaftlichUntergattung", "Subgenus Untergattung lateinisch Taxon")
        SY.Add("chkSynonyme", "Schreibweise Synonym alternative Bezeichnung")
        SY.Add("chkEuring", "Vogelberingung EURING BirdBase Ringfund")
        SY.Add("chkBfNCode", "Bundesamt für Naturschutz Artenschutz Code")
        SY.Add("chkCodeEU", "FFH Europa Natura 2000 Meldung")
        SY.Add("chkArtKuerzelBatBase", "Fledermaus BatBase Abkuerzung")

        Return SY
    End Function

    Private Sub ControlChanged(sender As Object, e As EventArgs) Handles chkSystemCode.CheckedChanged, chkSynonyme.CheckedChanged, chkEUNomen.CheckedChanged _
        , chkArtWissenschaftlich.CheckedChanged, chkCodeEU.CheckedChanged, chkArtKuerzelBatBase.CheckedChanged, chkBfNCode.CheckedChanged, chkEuring.CheckedChanged _
        , chkArtKuerzel.CheckedChanged, chkSysCode.CheckedChanged, chkAutor.CheckedChanged, chkArtKuerzelGattungArt.CheckedChanged, chkArtBirdBase.CheckedChanged _
        , chkArtDeutsch.CheckedChanged, chkArtWissenschaftlichUntergattung.CheckedChanged, chkwwSysCode.CheckedChanged, chkArtGerman.CheckedChanged

        If Laedt Then Return
        If _Options Is Nothing Then Return

        ' Every flag is copied, not only the sender's, so one handler serves all checkboxes and
        ' the object always matches the whole page.
        Me.MerkeAenderung()
        _Options.UseSystemCode = Me.chkSystemCode.Checked
        _Options.UseSynonyme = Me.chkSynonyme.Checked
        _Options.UseEUNomen = Me.chkEUNomen.Checked
        _Options.UseArtWissenschaftlich = Me.chkArtWissenschaftlich.Checked
        _Options.UseCode_EU = Me.chkCodeEU.Checked
        _Options.UseArtKuerzelBatBase = Me.chkArtKuerzelBatBase.Checked
        _Options.UseBfN_Code = Me.chkBfNCode.Checked
        _Options.UseEuring = Me.chkEuring.Checked
        _Options.UseArtKuerzel = Me.chkArtKuerzel.Checked
        _Options.UseSysCode = Me.chkSysCode.Checked
        _Options.UseAutor = Me.chkAutor.Checked
        _Options.UseKuerzelGattungArt = Me.chkArtKuerzelGattungArt.Checked
        _Options.UseArtBirdBase = Me.chkArtBirdBase.Checked
        _Options.UseArtSubgenus = Me.chkArtWissenschaftlichUntergattung.Checked
        _Options.UseArtDeutsch = Me.chkArtDeutsch.Checked
        _Options.UseWWSysCode = Me.chkwwSysCode.Checked
        _Options.UseArtGerman = Me.chkArtGerman.Checked

    End Sub

End Class
End Namespace
