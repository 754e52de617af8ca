' Creates the header buttons of this form's layout groups (Root, grpLizenzen, grpGruppen,
' grpBatBaseMitglieder) and sends their clicks to the matching actions. The constructor calls
' Kopfschaltflaechen_Init once; it builds every button hidden through NeuerKopfknopf and wires one
' click handler per group. KopfknopfSetzen and KopfknopfUmschaltbar change visibility, checked
' state and style while _SetzeKopfknoepfe is True, so Kopfschaltflaeche_Click ignores any event
' raised during those changes. For the lock and official buttons, push style means a click only
' reruns the matching permission check and shows its reason. Check style means a click runs the
' toggle action and then queues RefreshButtons.
Option Strict On
Option Explicit On
Option Infer Off

Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports DevExpress.XtraLayout

Namespace DevEx
Partial Public Class frmEditBeobachter
    Inherits frmBase


#Region "  Initialisierung der Kopfschaltflächen"

    Private Sub Kopfschaltflaechen_Init()
        ' _cmdDetailMode is assigned before any button is added, so a repeated call returns here
        ' instead of adding duplicate buttons and handlers.
        If _cmdDetailMode IsNot Nothing Then Return

        ' Every button starts hidden. Only the lock and official buttons are created as check
        ' buttons.
        _cmdAddBeobachterPublicDirectory = NeuerKopfknopf("Beobachter aus öffentlichem Verzeichnis hinzufügen", False)
        _cmdLockStatus = NeuerKopfknopf("Änderungsschutz", True)
        _cmdOffiziell = NeuerKopfknopf("Offizielles Element", True)
        _cmdDetailMode = NeuerKopfknopf("Anzeige der rechten Spalte wählen", False)

        Root.CustomHeaderButtons.Add(_cmdAddBeobachterPublicDirectory)
        Root.CustomHeaderButtons.Add(_cmdLockStatus)
        Root.CustomHeaderButtons.Add(_cmdOffiziell)
        Root.CustomHeaderButtons.Add(_cmdDetailMode)

        ' Click, Checked and Unchecked all use one handler, so push clicks and toggle changes take
        ' the same path. The _SetzeKopfknoepfe guard there filters out changes made by code.
        AddHandler Root.CustomButtonClick, AddressOf Kopfschaltflaeche_Click
        AddHandler Root.CustomButtonChecked, AddressOf Kopfschaltflaeche_Click
        AddHandler Root.CustomButtonUnchecked, AddressOf Kopfschaltflaeche_Click

        _cmdLizenzAdd = NeuerKopfknopf("Lizenz hinzufügen", False)
        _cmdLizenzEdit = NeuerKopfknopf("Gewählte Lizenz bearbeiten", False)
        _cmdLizenzRemove = NeuerKopfknopf("Gewählte Lizenz entfernen", False)
        _cmdLizenzClear = NeuerKopfknopf("Alle Lizenzen entfernen", False)

        grpLizenzen.CustomHeaderButtons.Add(_cmdLizenzAdd)
        grpLizenzen.CustomHeaderButtons.Add(_cmdLizenzEdit)
        grpLizenzen.CustomHeaderButtons.Add(_cmdLizenzRemove)
        grpLizenzen.CustomHeaderButtons.Add(_cmdLizenzClear)

        AddHandler grpLizenzen.CustomButtonClick, AddressOf Lizenzschaltflaeche_Click

        ' These four buttons serve two display modes. Gruppenschaltflaeche_Click picks the action
        ' from DisplayMode.
        _cmdEWFAdd = NeuerKopfknopf("Mitglied hinzufügen", False)
        _cmdEWFRemove = NeuerKopfknopf("Gewähltes Mitglied entfernen", False)
        _cmdEWFClear = NeuerKopfknopf("Alle Mitglieder entfernen", False)
        _cmdEWFSetAB = NeuerKopfknopf("Gewähltes Mitglied als Ansprechberinger setzen", False)

        grpGruppen.CustomHeaderButtons.Add(_cmdEWFAdd)
        grpGruppen.CustomHeaderButtons.Add(_cmdEWFRemove)
        grpGruppen.CustomHeaderButtons.Add(_cmdEWFClear)
        grpGruppen.CustomHeaderButtons.Add(_cmdEWFSetAB)

        AddHandler grpGruppen.CustomButtonClick, AddressOf Gruppenschaltflaeche_Click

        ' These share captions with the grpGruppen buttons but are separate objects. The handlers
        ' tell them apart by reference comparison with Is.
        _cmdBatBaseMitgliederAdd = NeuerKopfknopf("Mitglied hinzufügen", False)
        _cmdBatBaseMitgliederRemove = NeuerKopfknopf("Gewähltes Mitglied entfernen", False)
        _cmdBatBaseMitgliederClear = NeuerKopfknopf("Alle Mitglieder entfernen", False)

        grpBatBaseMitglieder.CustomHeaderButtons.Add(_cmdBatBaseMitgliederAdd)
        grpBatBaseMitglieder.CustomHeaderButtons.Add(_cmdBatBaseMitgliederRemove)
        grpBatBaseMitglieder.CustomHeaderButtons.Add(_cmdBatBaseMitgliederClear)

        AddHandler grpBatBaseMitglieder.CustomButtonClick, AddressOf Gemeinschaftsschaltflaeche_Click

    End Sub

    ''' <summary>
    ''' The caption also serves as the tooltip. UseCaption False leaves only the image on screen.
    ''' When Umschalter is False the style is left at the control's default.
    ''' </summary>
    Private Function NeuerKopfknopf(Hinweis As String, Umschalter As Boolean) As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
        NeuerKopfknopf = New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton
        With NeuerKopfknopf
            .Caption = Hinweis
            .ToolTip = Hinweis
            .UseCaption = False
            .UseImage = True
            .Visible = False
            If Umschalter Then .Style = DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton
        End With
    End Function

    ''' <summary>
    ''' Switches a button between check and push style inside the _SetzeKopfknoepfe window, so
    ''' events raised by the style change trigger no action. A Nothing button is ignored.
    ''' </summary>
    Private Sub KopfknopfUmschaltbar(Knopf As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton, Umschaltbar As Boolean)
        If Knopf Is Nothing Then Return

        _SetzeKopfknoepfe = True
        Knopf.Style = If(Umschaltbar, DevExpress.XtraBars.Docking2010.ButtonStyle.CheckButton, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton)
        _SetzeKopfknoepfe = False
    End Sub

    ''' <summary>
    ''' The checks run in order, and the first one that fails sets Grund and returns False. Example:
    ''' an unsaved observer has ID_Beobachter 0 and gets "muss zuerst gespeichert werden". A missing
    ''' _Beobachter returns False with an empty Grund, so the caller shows no message.
    ''' </summary>
    Private Function OffiziellAenderbar(ByRef Grund As String) As Boolean
        Grund = ""

        If _Beobachter Is Nothing Then Return False
        If _Beobachter.ID_Beobachter = 0 Then
            Grund = "Der Beobachter muss zuerst gespeichert werden."
            Return False
        End If
        ' An observer with this owner ID is refused whatever rights the user has. This check runs
        ' before the guest and edit checks.
        If _Beobachter.ID_Owner = 1511 Then
            Grund = "Dieser Beobachter stammt aus dem öffentlichen Verzeichnis von MultiBaseCS." & vbCrLf & vbCrLf & "Sie können diesen Status nicht ändern."
            Return False
        End If
        If IstGast Then
            Grund = "Sie besitzen keine Berechtigung für diese Aktion."
            Return False
        End If

        ' CanEdit may put its own reason into Grund, and the caller shows that reason unchanged.
        If Not _Beobachter.CanEdit(Grund, False) Then Return False

        ' The user needs a nonzero ID_Owner in UserRights and the GisModifySync right. The
        ' observer must then be unowned (ID_Owner 0 or less) or owned by that same owner. Example:
        ' user owner 7 with observer owner 7 or 0 gives True. Observer owner 9 gives False.
        If _App.UserRights.ID_Owner <> 0 AndAlso _App.User.HasRights(clsEnums.eUserRights.GisModifySync, "", "", "") Then
            If _Beobachter.ID_Owner > 0 AndAlso _Beobachter.ID_Owner <> _App.UserRights.ID_Owner Then
                Grund = "Sie besitzen keine Berechtigung, den Status als offizielles Element zu ändern."
                Return False
            End If
        Else
            Grund = "Sie besitzen keine Berechtigung, den Status als offizielles Element zu ändern."
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Uses the same saved and guest checks as OffiziellAenderbar, but without the owner or CanEdit
    ''' checks. Locking only needs AllowLockItems together with the LockItems right.
    ''' </summary>
    Private Function AenderungsschutzAenderbar(ByRef Grund As String) As Boolean
        Grund = ""

        If _Beobachter Is Nothing Then Return False
        If _Beobachter.ID_Beobachter = 0 Then
            Grund = "Der Beobachter muss zuerst gespeichert werden."
            Return False
        End If
        If IstGast Then
            Grund = "Sie besitzen keine Berechtigung für diese Aktion."
            Return False
        End If

        If _App.UserRights.AllowLockItems AndAlso _App.User.HasRights(clsEnums.eUserRights.LockItems, "", "", "") Then
            'OK
        Else
            Grund = "Sie besitzen keine Berechtigung, den Änderungsschutz zu ändern."
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Sets visibility and checked state inside the _SetzeKopfknoepfe window, so a Checked or
    ''' Unchecked event raised here does not rerun the toggle actions.
    ''' </summary>
    Private Sub KopfknopfSetzen(Knopf As DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton, Sichtbar As Boolean, Gedrueckt As Boolean)
        If Knopf Is Nothing Then Return

        _SetzeKopfknoepfe = True
        Knopf.Visible = Sichtbar

        Knopf.Checked = Gedrueckt
        _SetzeKopfknoepfe = False
    End Sub

    Private Sub Kopfschaltflaeche_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        Dim Grund As String = ""

        ' Returns early while code is changing button state, so only user actions get through.
        If _SetzeKopfknoepfe Then Return
        If e Is Nothing OrElse e.Button Is Nothing Then Return

        ' In push style the official button cannot toggle. The click only explains why, then
        ' leaves without calling OffiziellUmschalten.
        If e.Button Is _cmdOffiziell AndAlso _cmdOffiziell.Style = DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton Then
            ' A message appears only when Grund is non-empty. A missing _Beobachter therefore
            ' fails silently.
            If Not OffiziellAenderbar(Grund) AndAlso Grund <> "" Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Status kann nicht geändert werden", Grund, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
            Exit Sub
        End If

        ' This mirrors the official branch for the lock button. Push style means the click shows
        ' the AenderungsschutzAenderbar reason and stops.
        If e.Button Is _cmdLockStatus AndAlso _cmdLockStatus.Style = DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton Then
            If Not AenderungsschutzAenderbar(Grund) AndAlso Grund <> "" Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Änderungsschutz kann nicht geändert werden", Grund, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            End If
            Exit Sub
        End If

        ' Only check-style clicks on lock or official reach this point, plus the two plain
        ' buttons.
        If e.Button Is _cmdAddBeobachterPublicDirectory Then
            BeobachterAusVerzeichnis()
        ElseIf e.Button Is _cmdLockStatus Then
            '1353
            AenderungsschutzHinweis()
            '1353-
        ElseIf e.Button Is _cmdOffiziell Then     '1489
            OffiziellUmschalten()     '1489
        ElseIf e.Button Is _cmdDetailMode Then
            AnzeigemenueOeffnen()
        End If

        ' After a real toggle on lock or official, the header buttons are rebuilt from the new
        ' state.
        If e.Button Is _cmdLockStatus OrElse e.Button Is _cmdOffiziell Then KopfknoepfeNachKlickSetzen()

    End Sub

    ''' <summary>
    ''' BeginInvoke defers RefreshButtons until the current button event has finished. The guard is
    ''' needed because BeginInvoke requires a live window handle.
    ''' </summary>
    Private Sub KopfknoepfeNachKlickSetzen()
        If IsDisposed OrElse Not IsHandleCreated Then Return
        BeginInvoke(New MethodInvoker(AddressOf RefreshButtons))
    End Sub

    ''' <summary>
    ''' There is no _SetzeKopfknoepfe check here, because only CustomButtonClick is wired for this
    ''' group and its buttons are never toggles.
    ''' </summary>
    Private Sub Lizenzschaltflaeche_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        If e Is Nothing OrElse e.Button Is Nothing Then Return

        If e.Button Is _cmdLizenzAdd Then
            AddLizenz()
        ElseIf e.Button Is _cmdLizenzEdit Then
            EditSelectedLizenz()
        ElseIf e.Button Is _cmdLizenzRemove Then
            RemoveSelectedLizenz()
        ElseIf e.Button Is _cmdLizenzClear Then
            ClearLizenzen()
        End If

    End Sub

    ''' <summary>
    ''' Add, remove and clear depend on DisplayMode, and any other mode does nothing. _cmdEWFSetAB
    ''' runs in every mode.
    ''' </summary>
    Private Sub Gruppenschaltflaeche_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        If e Is Nothing OrElse e.Button Is Nothing Then Return

        If e.Button Is _cmdEWFAdd Then
            Select Case DisplayMode
                Case eDisplayMode.BirdBase_Gruppenmitglieder
                    AddMitglied_BirdBase()
                Case eDisplayMode.BirdBase_Gruppenzuordnung
                    AddGruppe_BirdBase()
            End Select
        ElseIf e.Button Is _cmdEWFRemove Then
            Select Case DisplayMode
                Case eDisplayMode.BirdBase_Gruppenmitglieder
                    RemoveSelectedMitglied_BirdBase()
                Case eDisplayMode.BirdBase_Gruppenzuordnung
                    RemoveSelectedGruppe_BirdBase()
            End Select
        ElseIf e.Button Is _cmdEWFClear Then
            Select Case DisplayMode
                Case eDisplayMode.BirdBase_Gruppenmitglieder
                    ClearMitglieder_BirdBase()
                Case eDisplayMode.BirdBase_Gruppenzuordnung
                    ClearGruppen_BirdBase()
            End Select
        ElseIf e.Button Is _cmdEWFSetAB Then
            SetNewABFromSelectedMitglied_BirdBase()
        End If

    End Sub

    ''' <summary>
    ''' Plain dispatch for the BatBase member buttons, comparing by reference.
    ''' </summary>
    Private Sub Gemeinschaftsschaltflaeche_Click(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs)
        If e Is Nothing OrElse e.Button Is Nothing Then Return

        If e.Button Is _cmdBatBaseMitgliederAdd Then
            AddMitglied_BatBase()
        ElseIf e.Button Is _cmdBatBaseMitgliederRemove Then
            RemoveSelectedMitglied_BatBase()
        ElseIf e.Button Is _cmdBatBaseMitgliederClear Then
            ClearMitglieder_BatBase()
        End If

    End Sub

#End Region

#Region "  Initialisierung des Formulars"

    ''' <summary>
    ''' InitializeComponent must run first, because Kopfschaltflaechen_Init adds buttons to the
    ''' designer-created groups.
    ''' </summary>
    Public Sub New()

        InitializeComponent()
        Kopfschaltflaechen_Init()

        AutoAcceptButton = False        'Wenn TRUE wird beim Betätigen der return-Taste ein Klick auf die AcceptButton-Schaltfläche ausgeführt

    End Sub


#End Region

#Region "  Properties"

    Private _ID_Beobachter As Integer = 0
    Private _IsInit As Boolean = False

    Private _Geladen As Boolean = False

    Private _InstitutionIstNamenszusatz As Boolean = False

    Private _New_Beobachter As String = ""

    Private _DialogResult As DialogResult = DialogResult.Cancel

    Public Property New_Beobachter As String
        Get
            Return _New_Beobachter
        End Get
        Set(value As String)
            _New_Beobachter = value
        End Set
    End Property

    Public Property New_Personentyp As clsEnums.ePersonentyp
        Get
            Return _New_Personentyp
        End Get
        Set(value As clsEnums.ePersonentyp)
            _New_Personentyp = value
        End Set
    End Property

#End Region


#Region "  Kontextmenüs"

#End Region

    ''' <summary>
    ''' While True, Kopfschaltflaeche_Click ignores every event. KopfknopfSetzen and
    ''' KopfknopfUmschaltbar set it around their changes and reset it afterwards.
    ''' </summary>
    Private _SetzeKopfknoepfe As Boolean = False

    Private _BreiteRechts As Integer = 0

    Private _Angezeigt As Boolean = False

    Private _ZuschlagLinks As Integer = 0

    Private _ItemBreiten As New Dictionary(Of LayoutControlItem, Integer)

    Private _BreiteLinks As Integer = 0

    ''' <summary>
    ''' Maps a Boolean to Always or Never only, so no item is ever set to any other LayoutVisibility
    ''' value.
    ''' </summary>
    Private Shared Function Sichtbarkeit(Sichtbar As Boolean) As DevExpress.XtraLayout.Utils.LayoutVisibility
        If Sichtbar Then
            Return DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        Else
            Return DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        End If
    End Function

    ''' <summary>
    ''' False when _App is Nothing, so the permission checks only treat a loaded guest user as a
    ''' guest.
    ''' </summary>
    Private ReadOnly Property IstGast As Boolean
        Get
            Return (_App IsNot Nothing AndAlso _App.User.UserGroup = clsEnums.eUserGroup.Guest)
        End Get
    End Property

#Region "  Schaltflächen für Lizenzen (UserControls)"

#End Region

#Region "Deklarierung neue Steuerelemente"

#End Region

End Class
End Namespace
