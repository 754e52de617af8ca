' Event wiring for the Monitoring control: delegate signatures, a detail-mode enum, and handlers
' for the group header buttons, the general context menu and the general-data sub-control. Header
' button events are turned into an identifier by Kopfschaltflaechen.KennungVon and dispatched by
' Select Case. The two file actions need a stored observation, so a new one must be saved first.
' Check changes are ignored while _IsZustandSetzen is set. Before the general menu opens, its
' entries are enabled, shown and checked from the current observation, the place GUID and the view
' settings.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.DevEx

Namespace DevEx
 Partial Public Class Monitoring
  Inherits ctlBase

  Public Delegate Sub BeobachtungChangedEventHandler()
  Public Delegate Sub CreateBeobachterEventHandler()
  Public Delegate Sub CreateHerkunftEventHandler()
  Public Delegate Sub CreateSammlungEventHandler()
  Public Delegate Sub EditOrtEventHandler()
  Public Delegate Sub IsPreserveOrtChangedEventHandler()
  Public Delegate Sub IsWriteProtectedChangedEventHandler()
  ''' <summary>
  ''' Because Cancel is passed ByRef, a handler that assigns it changes the caller's own variable.
  ''' </summary>
  Public Delegate Sub NavigatingEventHandler(ByRef Cancel As Boolean)
  ''' <summary>
  ''' Carries a place's name, WGS84 coordinates, tolerance ID, biotope, height and region as
  ''' separate values.
  ''' </summary>
  Public Delegate Sub SaveOrtEventHandler(Ortsbezeichnung As String, xWGS84 As Double, yWGS84 As Double, ID_Toleranz As Integer,
                                          Biotop As String, Hoehe As Integer, Region As String)
  Public Delegate Sub ShowDatensatzEventHandler(GUID_Daten As String)


  Public Enum eDetailModus
   GeographicItems = 100
   MapViewer = 101
   GenetikWolf = 102
   BilderUndDokumente = 103
   AnzahlWolf = 104
  End Enum


#Region "Button-Events"

  Private Sub grpWeitere_CustomButtonClick(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) _
   Handles grpWeitere.CustomButtonClick

   ' Identifiers matching no Case fall through, and nothing happens.
   Dim KnopfKennung = Kopfschaltflaechen.KennungVon(e)
   Select Case KnopfKennung
    Case cKnopf_Files_Add
     DateienHinzufuegen()
    Case cKnopf_Files_Select
     DateiZuordnen()
    Case cKnopf_Files_Zip
     FileViewer.SaveZip()
   End Select

  End Sub

  Private Sub grpDaten_CustomButtonChecked(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) _
   Handles grpDaten.CustomButtonChecked

   ' While _IsZustandSetzen is True the check change is ignored, so only changes made outside that
   ' state reach IsShowParameterInfos.
   If _IsZustandSetzen Then Exit Sub


   Dim KnopfKennung = Kopfschaltflaechen.KennungVon(e)
   Select Case KnopfKennung
    Case cKnopf_ParameterInfos
     IsShowParameterInfos = True
   End Select

  End Sub

  Private Sub grpDaten_CustomButtonUnchecked(sender As Object, e As DevExpress.XtraBars.Docking2010.BaseButtonEventArgs) _
   Handles grpDaten.CustomButtonUnchecked

   ' Same guard as the checked handler, so check and uncheck stay symmetric.
   If _IsZustandSetzen Then Exit Sub


   Dim KnopfKennung = Kopfschaltflaechen.KennungVon(e)
   Select Case KnopfKennung
    Case cKnopf_ParameterInfos
     IsShowParameterInfos = False
   End Select

  End Sub

  ''' <summary>
  ''' Stops silently without edit rights. A new observation must be stored first, because files are
  ''' attached to an existing one. Choosing No, or a failed Store, ends the method before any file
  ''' is added. On failure the text Store left in MeldungKeineRechte is shown.
  ''' </summary>
  Private Sub DateienHinzufuegen()

   Dim MeldungKeineRechte As String = ""

   If Not CanEditBeobachtung Then Exit Sub

   If Beobachtung_IsNew Then
    If clsTaskDialog.ZeigeMeldung(Nothing,
                               "Beobachtung speichern?",
                               "Um Dateien zu einer Beobachtung hinzuzufügen, müssen Sie die Beobachtung zuvor speichern." & vbNewLine & vbNewLine _
                               & "Möchten Sie diese Beobachtung jetzt speichern?",
                               _App.Version.AppTitle,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
     If Not Store(True, MeldungKeineRechte) Then
      clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung nicht gespeichert", MeldungKeineRechte, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
      Exit Sub
     End If
    Else
     Exit Sub
    End If
   End If

   ' Reached only when the observation already existed or Store has just succeeded.
   FileViewer.AddFiles(Nothing)

  End Sub

  ''' <summary>
  ''' Same save-first flow as DateienHinzufuegen, but ends by selecting an existing file instead of
  ''' adding new ones.
  ''' </summary>
  Private Sub DateiZuordnen()

   Dim MeldungKeineRechte As String = ""

   If Not CanEditBeobachtung Then Exit Sub

   If Beobachtung_IsNew Then
    If clsTaskDialog.ZeigeMeldung(Nothing,
                               "Beobachtung speichern?",
                               "Um Dateien zu einer Beobachtung hinzuzufügen, müssen Sie die Beobachtung zuvor speichern." & vbNewLine & vbNewLine _
                               & "Möchten Sie diese Beobachtung jetzt speichern?",
                               _App.Version.AppTitle,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
     If Not Store(True, MeldungKeineRechte) Then
      clsTaskDialog.ZeigeMeldung(Nothing, "Beobachtung nicht gespeichert", MeldungKeineRechte, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
      Exit Sub
     End If
    Else
     Exit Sub
    End If
   End If


   FileViewer.SelectFile()

  End Sub

#End Region

#Region "Allgemein"

  Private Sub Allgemein_BeforePopup(sender As Object, e As EventArgs) Handles _ContextMenu_Allgemein.BeforePopup

   Dim IsBeobachtungNew As Boolean = False

   ' The nested If counts an observation as new only when it exists and its trimmed GUID_Daten is
   ' empty. With no observation the flag stays False, so the three create entries are disabled.
   If _Beobachtung IsNot Nothing Then If _Beobachtung.GUID_Daten.Trim = "" Then IsBeobachtungNew = True

   _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_CreateBeobachter).Enabled = IsBeobachtungNew
   _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_CreateSammlung).Enabled = IsBeobachtungNew
   _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_CreateHerkunft).Enabled = IsBeobachtungNew

   ' Clear and Edit need a place, while Save is enabled only without one, so the two groups are
   ' never enabled together.
   _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_ClearOrt).Enabled = Not GUID_Empty(GUID_Ort)
   _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_EditOrt).Enabled = Not GUID_Empty(GUID_Ort)
   _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_SaveOrt).Enabled = GUID_Empty(GUID_Ort)

   ' The Copy entry and its separator show only for application types ordered after
   ' UserApplication in the enum.
   _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_Copy).Visible = _App.Version.AppType > clsApplication.Version.eAppType.UserApplication
   _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_CopySeperator).Visible = _App.Version.AppType > clsApplication.Version.eAppType.UserApplication


   ' Check marks are set only when the fields submenu entry exists; each numbered entry takes the
   ' value of the setting paired with it.
   If _MenuHelferAllgemein.Eintrag(cMenu_Allgemein_Fields) IsNot Nothing Then

    With Optionen.ViewControlSettingsWolf
     _MenuHelferAllgemein.HakenSetzen(30201, .IsBestimmer)
     _MenuHelferAllgemein.HakenSetzen(30207, .IsWeitereBeobachter)
     _MenuHelferAllgemein.HakenSetzen(30202, .IsSammlung)
     _MenuHelferAllgemein.HakenSetzen(30203, .IsQuelle)
     _MenuHelferAllgemein.HakenSetzen(30204, .IsHerkunft)
     _MenuHelferAllgemein.HakenSetzen(30205, .IsHerausgabe)
     _MenuHelferAllgemein.HakenSetzen(30206, .IsVerwendung)

     _MenuHelferAllgemein.HakenSetzen(30208, .IsKoordinaten)
     _MenuHelferAllgemein.HakenSetzen(30209, .IsTerritorium)
     _MenuHelferAllgemein.HakenSetzen(30212, .IsAktenzeichen)

     _MenuHelferAllgemein.HakenSetzen(30210, .IsShapeInformationen)
     _MenuHelferAllgemein.HakenSetzen(30211, .IsQualitaet)
    End With

   End If
 End Sub

  Private Sub Allgemein_ValueChanged(Sender As Object) Handles Allgemein.ValueChanged

   If Sender Is Allgemein.txtNachweissicherheit_Erstbewertung Then
    If _Beobachtung Is Nothing Then Exit Sub
    ' The first rating is copied only while no final rating is stored. Example: a first rating of
    ' 2 with ID_Nachweissicherheit 0 sets the main field to 2; with 3 stored, the main field is
    ' left unchanged.
    If _Beobachtung.ID_Nachweissicherheit = 0 Then
     Allgemein.txtNachweissicherheit.Value = Allgemein.txtNachweissicherheit_Erstbewertung.Value
    End If

   ElseIf Sender Is Allgemein.txtMonat Then

    ' A month change can alter which buttons apply, so they are refreshed.
    RefreshButtons()

   End If

  End Sub

  Private Sub Allgemein_ControlKeyDown(Sender As Object, e As KeyEventArgs) Handles Allgemein.ControlKeyDown

   If Sender Is Allgemein.txtOrtsbezeichnung Then

    Select Case e.KeyCode
     Case Keys.Enter
      ' Enter starts a place search only when the name field is empty or blank; otherwise the key
      ' does nothing here.
      If Allgemein.txtOrtsbezeichnung.Value.Trim = "" Then SearchOrt()

    End Select
   End If

  End Sub

  Private Sub Allgemein_ButtonClick(Sender As Object) Handles Allgemein.ButtonClick

   ' The field's button searches whatever the field contains, unlike Enter.
   If Sender Is Allgemein.txtOrtsbezeichnung Then SearchOrt()

  End Sub

#End Region


 End Class
End Namespace
