' Exports ringing and recovery cards to PDF, shows ringing and recovery geometries in a map
' dialog, changes the ring number and opens the recovery edit dialog to add, duplicate or edit
' entries. Batch export and single-record mail share BatBaseKarten, whose FileName must be set
' before each CreatePDF call because it is the output target. The map methods reuse one _Map
' instance, and the recovery methods share _frmEditBatBaseWiederfund, which is set only while the
' dialog is open. Each add, duplicate and edit first checks the user's right, then shows the
' dialog, and on OK reloads _Beringungen, refreshes the extra data and the grid, and raises
' RingnummerChanged.
Imports System.IO
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.UserControls
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid

Namespace BatBase.DevEx
Partial Public Class ctlBatBase
  Inherits ctlBase

#Region "Konstante"

#End Region

#Region "Private Variablen"

#End Region

#Region "Properties"

#End Region

#Region "Shared Functions"


  ''' <summary>
  ''' With OpenFile False the user picks the target in a save dialog and the choice is remembered in
  ''' the registry; with OpenFile True the PDF goes to a new temp file and is opened by the shell.
  ''' Any failure ends in a warning box rather than an exception to the caller.
  ''' </summary>
  Public Sub CreatePDF_Stapel(OpenFile As Boolean)

    Dim mFileName As String
    Dim mSaveFileDialog As New SaveFileDialog()

    ' An empty batch ends here before any dialog or file is touched.
    If BatBaseKarten.CountStapel() = 0 Then
      clsTaskDialog.ZeigeMeldung(Nothing,
                                 "Keine Druckaufträge vorhanden",
                                 "Es sind keine Druckaufträge im Speicher vorhanden.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Information,
                                 MessageBoxDefaultButton.Button1)
      Exit Sub
    End If

    If OpenFile = False Then

      With mSaveFileDialog
        .Filter = "Adobe PDF-Dateien (*.pdf)|*.pdf"
        .FilterIndex = 1

        ' The registry keeps the full path of the last export, but only its folder is used as the
        ' start directory. The empty check keeps an empty value from reaching FileInfo.
        mFileName = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportPDFFile", "")
        If mFileName <> "" Then
          Dim mFolder As System.IO.FileInfo
          mFolder = New System.IO.FileInfo(mFileName)
          mFileName = mFolder.DirectoryName
        End If

        .FileName = ""
        ' For one card the suggested name is "Wiederfundkarte_" plus the trimmed ring number of
        ' that record, e.g. ring "AB12 " gives "Wiederfundkarte_AB12". A blank ring number leaves
        ' the name empty, and several cards always get "Wiederfundkarten".
        If BatBaseKarten.CountStapel() = 1 Then
          Dim mRingnummer As String
          ' The ring number is read directly from tblDaten by the GUID held in BatBaseKarten, with
          ' the GUID formatted to suit the connection.
          mRingnummer = CStr(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Ringnummer", "tblDaten", "GUID_Daten=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(BatBaseKarten.GUID_Daten, _App.Database.OLEDBConnection, ",", True), 0, Nothing, True))
          If mRingnummer.Trim <> "" Then
            .FileName = "Wiederfundkarte_" & mRingnummer.Trim
          End If
        Else
          .FileName = "Wiederfundkarten"
        End If

        .InitialDirectory = mFileName
        .Title = "Wiederfundkarten exportieren"
        .CheckPathExists = True
        .RestoreDirectory = True
        .DefaultExt = "*.pdf"

        ' Cancelling or confirming an empty name returns without writing the registry or creating
        ' a file.
        If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        mFileName = .FileName
        If mFileName = "" Then Exit Sub
      End With

      ' The path is stored only after the user confirmed it, so a cancelled dialog keeps the
      ' previous folder.
      _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "LastExportPDFFile", mFileName)

    Else
      ' Now.Ticks makes each preview name unique, so a new preview does not need to overwrite a
      ' PDF that a viewer may still hold open.
      mFileName = My.Computer.FileSystem.SpecialDirectories.Temp & "\BatBaseKarten_" & Now.Ticks & ".pdf"

    End If

    ' An existing target is deleted first. Only an IOException, such as a locked file, is
    ' swallowed, and the second Exists check then decides: if the file is still there the export
    ' is abandoned with a warning.
    If System.IO.File.Exists(mFileName) Then
      Try
        System.IO.File.Delete(mFileName)
      Catch ex As System.IO.IOException
      End Try
      If System.IO.File.Exists(mFileName) Then
        clsTaskDialog.ZeigeMeldung(Nothing,
                                   "Wiederfundkarten nicht exportiert",
                                   "Die Wiederfundkarten konnten nicht exportiert werden.",
                                   _App.Version.AppTitle,
                                   MessageBoxButtons.OK,
                                   MessageBoxIcon.Warning,
                                   MessageBoxDefaultButton.Button1)
        Exit Sub
      End If
    End If

    ' CreatePDFFromStapel writes to this path, so it must be assigned before the call.
    BatBaseKarten.FileName = mFileName

    If BatBaseKarten.CreatePDFFromStapel() Then
      If OpenFile Then
        ' The Boolean result of ShellExecute is not checked here; a failure to open only shows up
        ' in the error log.
        ShellExecute(mFileName)
      Else
        clsTaskDialog.ZeigeMeldung(Nothing,
                                   "Wiederfundkarten exportiert",
                                   "Die Wiederfundkarten wurden exportiert.",
                                   _App.Version.AppTitle,
                                   MessageBoxButtons.OK,
                                   MessageBoxIcon.Information,
                                   MessageBoxDefaultButton.Button1)
      End If
    Else
      clsTaskDialog.ZeigeMeldung(Nothing,
                                 "Wiederfundkarten nicht exportiert",
                                 "Die Wiederfundkarten konnten nicht exportiert werden.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)

    End If

  End Sub

  ''' <summary>
  ''' Opens the file with the program that the shell associates with its type. Disposing the Process
  ''' object only releases the handle; the started program keeps running. Any exception is logged
  ''' and reported as False.
  ''' </summary>
  Private Function ShellExecute(File As String) As Boolean

    Try

      Using mProcess As New Process()

        mProcess.StartInfo.FileName = File
        mProcess.StartInfo.UseShellExecute = True
        mProcess.StartInfo.RedirectStandardOutput = False
        mProcess.Start()

      End Using

      Return True
    Catch ex As Exception
      _App?.AddErrorLog(ex.Message,
                                      "NORNERIO.MultiBaseCS.Forms", "ctlBatBase", "ShellExecute", 0, 0, "", False)
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Queues one record for the batch that CreatePDF_Stapel later exports in a single PDF.
  ''' </summary>
  Public Sub CreatePDF_AddToStapel(GUID_Daten As String)
    BatBaseKarten.AddToStapel(GUID_Daten)
  End Sub

  ''' <summary>
  ''' Builds the card PDF for one record in the temp folder, then fills the mail subject and body
  ''' from the settings templates and sends them either through the SMTP dialog or as an Outlook
  ''' mail. False is returned only when the PDF cannot be created; a cancelled or failed mail still
  ''' returns True.
  ''' </summary>
  Public Function CreatePDF_eMail(GUID_Daten As String, Optional IsForFinder As Boolean = False) As Boolean

    Dim mFileName As String = ""
    Dim mBeringungen As clsBatBaseBeobachtungen
    Dim mBeobachter As clsBeobachter
    Dim mEmpfaengerMail As String = ""
    Dim mEmpfaengerNachname As String = ""
    Dim mEmpfaengerNameExt As String = ""
    Dim mDatum As String = ""
    Dim mBetreff As String = ""
    Dim mBody As String = ""
    ' This phrase is swapped into the templates in place of "den Wiederfund"; it becomes "die
    ' Beringung" when the GUID belongs to the ringing record itself.
    Dim mWho As String = "den Wiederfund"

    mBeringungen = New clsBatBaseBeobachtungen(_App)
    mBeringungen.Load_GUID_Daten(GUID_Daten)

    ' The date is formatted twice: dd.MM.yyyy for the mail text and the sortable yyyy-MM-dd for
    ' the file name.
    If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(mBeringungen.Beringung_GUID_Daten, GUID_Daten) Then
      If mBeringungen.Beringung_Data.Datum.HasValue Then
        mDatum = mBeringungen.Beringung_Data.Datum.Value.ToString("dd.MM.yyyy")
        mFileName = mBeringungen.Beringung_Data.Datum.Value.ToString("yyyy-MM-dd")
      End If
      mWho = "die Beringung"
    Else
      ' The loop does not stop at a match, so if several recoveries matched the GUID the last one
      ' would set the date.
      For i As Integer = 0 To mBeringungen.Wiederfunde_Count() - 1
        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(mBeringungen.Wiederfund_Data(i).GUID_Daten, GUID_Daten) Then
          If mBeringungen.Wiederfund_Data(i).Datum.HasValue Then
            mDatum = mBeringungen.Wiederfund_Data(i).Datum.Value.ToString("dd.MM.yyyy")
            mFileName = mBeringungen.Wiederfund_Data(i).Datum.Value.ToString("yyyy-MM-dd")
          End If
        End If
      Next
    End If

    ' Without a date the name part is empty, e.g. ring "AB12" gives "_AB12.pdf" in the temp
    ' folder. A second mail for the same record overwrites the same file.
    mFileName = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & mFileName & "_" & mBeringungen.Ringnummer & ".pdf"

    BatBaseKarten.FileName = mFileName
    ' The PDF is written to the temp path assigned just above.
    If BatBaseKarten.CreatePDFFromBeringung(GUID_Daten) = False Then
      clsTaskDialog.ZeigeMeldung(Nothing,
                                 "Beringungskarte nicht exportiert",
                                 "Die Beringungskarte konnte nicht exportiert werden.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Warning,
                                 MessageBoxDefaultButton.Button1)
      Return False
    End If

    ' With IsForFinder the recipient is the observer of the exact record, whether ringing or
    ' recovery; otherwise it is always the ringing observer. When no observer is found, the
    ' address and names stay empty and the mail opens without a recipient.
    If IsForFinder Then
      If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(mBeringungen.Beringung_Data.GUID_Daten, GUID_Daten) Then
        If mBeringungen.Beringung_Data.GUID_Beobachter.Trim <> "" Then
          mBeobachter = New clsBeobachter(_App, mBeringungen.Beringung_Data.GUID_Beobachter)
          mEmpfaengerMail = mBeobachter.eMail
          mEmpfaengerNachname = mBeobachter.Nachname
          mEmpfaengerNameExt = mBeobachter.Beobachter_Name
        End If
      Else
        For i As Integer = 0 To mBeringungen.Wiederfunde_Count() - 1
          If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(mBeringungen.Wiederfund_Data(i).GUID_Daten, GUID_Daten) Then
            mBeobachter = New clsBeobachter(_App, mBeringungen.Wiederfund_Data(i).GUID_Beobachter)
            mEmpfaengerMail = mBeobachter.eMail
            mEmpfaengerNachname = mBeobachter.Nachname
            mEmpfaengerNameExt = mBeobachter.Beobachter_Name
          End If
        Next
      End If
    Else
      If mBeringungen.Beringung_Data.GUID_Beobachter.Trim <> "" Then
        mBeobachter = New clsBeobachter(_App, mBeringungen.Beringung_Data.GUID_Beobachter)
        mEmpfaengerMail = mBeobachter.eMail
        mEmpfaengerNachname = mBeobachter.Nachname
        mEmpfaengerNameExt = mBeobachter.Beobachter_Name
      End If
    End If

    ' Each placeholder is replaced only when its value is not blank, so an unknown value leaves
    ' the placeholder text in the mail, e.g. "Ring #Ringnummer# am #Datum#" with ring "AB12" and
    ' no date becomes "Ring AB12 am #Datum#".
    mBetreff = _App.Optionen.BatBaseSettings.EMailBetreff.Replace("den Wiederfund", mWho)
    mBody = _App.Optionen.BatBaseSettings.EMailBody.Replace("den Wiederfund", mWho)

    If mDatum.Trim <> "" Then
      mBetreff = mBetreff.Replace("#Datum#", mDatum)
    End If
    If mBeringungen.Ringnummer.Trim <> "" Then
      mBetreff = mBetreff.Replace("#Ringnummer#", mBeringungen.Ringnummer)
    End If
    If mEmpfaengerNachname.Trim <> "" Then
      mBetreff = mBetreff.Replace("#Nachname#", mEmpfaengerNachname)
    End If

    If mDatum.Trim <> "" Then
      mBody = mBody.Replace("#Datum#", mDatum)
    End If
    If mBeringungen.Ringnummer.Trim <> "" Then
      mBody = mBody.Replace("#Ringnummer#", mBeringungen.Ringnummer)
    End If
    If mEmpfaengerNachname.Trim <> "" Then
      mBody = mBody.Replace("#Nachname#", mEmpfaengerNachname)
    End If

    ' The SMTP path shows a modal send dialog prefilled with sender, server and login from the
    ' settings; the other path hands subject, recipient, body and attachment to Outlook.
    If _App.Optionen.BatBaseSettings.EMailUseSMTP Then

      Using mSendMail As New NORNERIO.Standard.Components.Forms.DevEx.frmSendMail
        With mSendMail
          .AppTitle = _App.Version.AppTitle
          .Sender_Adress = _App.Optionen.BatBaseSettings.EMailSenderAdress
          .Sender_Name = _App.Optionen.BatBaseSettings.EMailSenderName
          .Empfaenger_Adress = mEmpfaengerMail
          .Empfaenger_Name = mEmpfaengerNameExt
          .AttachmentFile = mFileName
          .Subject = mBetreff
          .Content = mBody
          .SMTP_Password = _App.Optionen.BatBaseSettings.EMailSMTPPassword
          .SMTP_Server = _App.Optionen.BatBaseSettings.EMailSMTPServer
          .SMTP_UserName = _App.Optionen.BatBaseSettings.EMailSMTPUsername
          .SendCopyToSender = _App.Optionen.BatBaseSettings.EMailSendCopyToSender
          .ShowDialog(Me)
        End With
      End Using
    Else
      clsWeb.CreateAndDisplayOutlookMail(mBetreff, mEmpfaengerMail, mBody, mFileName)
    End If

    Return True

  End Function

  ''' <summary>
  ''' Shows one modal map with either a flight route or one or two points. The same clsMap instance
  ''' is reused across calls, so the four Clear calls remove drawings left from the previous map.
  ''' </summary>
  Private Sub ShowInMap(Optional PointBeringung As NetTopologySuite.Geometries.Geometry = Nothing,
                        Optional PointWiederfund As NetTopologySuite.Geometries.Geometry = Nothing,
                        Optional Flugstrecke As NetTopologySuite.Geometries.Geometry = Nothing)

    ' With no geometry at all, nothing is created and the cursor is left unchanged.
    If PointBeringung Is Nothing And PointWiederfund Is Nothing And Flugstrecke Is Nothing Then Exit Sub

    If _Map Is Nothing Then _Map = New clsMap()

    Me.Cursor = Windows.Forms.Cursors.WaitCursor

    With _Map
      .Application = Application
      .Result_RasterValueLength = 5
      .AllowEdit = False
      .ClearGeometries(clsMap.eGeometrieTypes.Line)
      .ClearGeometries(clsMap.eGeometrieTypes.Rectangel)
      .ClearGeometries(clsMap.eGeometrieTypes.Circle)
      .ClearGeometries(clsMap.eGeometrieTypes.Point)

      ' A route, when given, is the only thing drawn and both points are ignored. With both
      ' points, ringing is drawn red and recovery blue. With a single point, a Point geometry is
      ' set as the find point and any other geometry type is drawn as a shape.
      If Flugstrecke Is Nothing Then
        If PointBeringung IsNot Nothing And PointWiederfund IsNot Nothing Then
          .AddGeometrie(PointBeringung, 4326, Color.Red, Color.Black, 4, 50, True)
          .AllowEdit = False
          .AddGeometrie(PointWiederfund, 4326, Color.Blue, Color.Black, 4, 50, True)
          .AllowEdit = False

        Else
          If PointBeringung IsNot Nothing Then
            If TypeOf (PointBeringung) Is NetTopologySuite.Geometries.Point Then
              Dim mPoint As NetTopologySuite.Geometries.Point
              mPoint = CType(PointBeringung, NetTopologySuite.Geometries.Point)
              .SetFundpunkt(mPoint.X, mPoint.Y, 4326)
            Else
              .AddGeometrie(PointBeringung, 4326, Color.Red, Color.Black, 4, 50, True)
            End If
            .AllowEdit = False
          End If

          If PointWiederfund IsNot Nothing Then
            If TypeOf (PointWiederfund) Is NetTopologySuite.Geometries.Point Then
              Dim mPoint As NetTopologySuite.Geometries.Point
              mPoint = CType(PointWiederfund, NetTopologySuite.Geometries.Point)
              .SetFundpunkt(mPoint.X, mPoint.Y, 4326)
            Else
              .AddGeometrie(PointWiederfund, 4326, Color.Red, Color.Black, 4, 50, True)
            End If
            .AllowEdit = False
          End If
        End If

      Else
        .AddGeometrie(Flugstrecke, 4326, Color.Blue, Color.Blue, 2, 50, True)
        .AllowEdit = False
      End If

      ' The dialog is modal, so the wait cursor stays until the user closes the map.
      .ShowDialog(Me)

    End With

    Me.Cursor = Windows.Forms.Cursors.Default

  End Sub

  ''' <summary>
  ''' Records a re-ringing: checks the Edit right and the record state, asks for the new number,
  ''' rejects one that already exists and saves it through _Beringungen, optionally with a ring
  ''' number history entry. Afterwards the dataset is reset and form and details are reloaded.
  ''' </summary>
  Public Sub ChangeRingnummer(InsertToRingnummerHistory As Boolean)

    Using mForm As New NORNERIO.Standard.Components.Forms.DevEx.frmInputExt
      Dim mNewRingnummer As String
      Dim mMessage As String = ""

      If Application.User.HasRights(clsEnums.eUserRights.Edit, "", mMessage, "") = False Then
        ' An empty reason from HasRights falls back to a generic no-permission text.
        If mMessage.Trim = "" Then mMessage = "Sie besitzen keine Berechtigung für diese Aktion."
        clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", mMessage, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Exit Sub
      End If

      ' A change needs an editable, already saved, existing ringing record; a new record has no
      ' stored number to change yet.
      If Not CanEditBeringung OrElse Beringung_IsNew OrElse Not HasBeringung Then
        clsTaskDialog.ZeigeMeldung(Nothing,
                                   "Ringnummer kann nicht geändert werden",
                                   "Die Ringnummer kann derzeit nicht geändert werden. Der Datensatz ist schreibgeschützt, gesperrt oder noch nicht gespeichert.",
                                   Application.Version.AppTitle,
                                   MessageBoxButtons.OK,
                                   MessageBoxIcon.Warning,
                                   MessageBoxDefaultButton.Button1)
        Exit Sub
      End If

      With mForm
        .Text = _App.Version.AppTitle
        .HeaderText = "Umberingung erfassen"
        .Caption = "Bitte geben Sie die neue Ringnummer ein."
        .IsShowCaption = True
        .IsShowHeader = True
        .IsMultiLine = False
        .MaxLength = 255
        .Height = 175
        .Width = 400
        .Value = ""

        If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub

        mNewRingnummer = .Value

        ' The value from the input dialog is checked and saved exactly as entered, without
        ' trimming.
        If BatBaseFunctions.ExistRingnummer(mNewRingnummer) Then
          clsTaskDialog.ZeigeMeldung(Nothing,
                                     "Ringnummer bereits vorhanden",
                                     "Die eingegebene Ringnummer ist bereits vorhanden.",
                                     _App.Version.AppTitle,
                                     MessageBoxButtons.OK,
                                     MessageBoxIcon.Warning,
                                     MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

        If Not _Beringungen.ChangeRingnummer(mNewRingnummer, InsertToRingnummerHistory) Then
          clsTaskDialog.ZeigeMeldung(Nothing,
                                     "Umberingung nicht gespeichert",
                                     "Die Umberingung konnte nicht gespeichert werden.",
                                     _App.Version.AppTitle,
                                     MessageBoxButtons.OK,
                                     MessageBoxIcon.Warning,
                                     MessageBoxDefaultButton.Button1)
          Exit Sub
        End If

      End With

      clsTaskDialog.ZeigeMeldung(Nothing,
                                 "Umberingung gespeichert",
                                 "Umberingung erfolgreich gespeichert.",
                                 _App.Version.AppTitle,
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Information,
                                 MessageBoxDefaultButton.Button1)

      ' The dataset is reset so the following refreshes read the new number instead of cached
      ' data.
      _Beringungen.Dataset.ResetDataset()

      RefreshForm(False)
      RefreshDetails(False)
    End Using
  End Sub

  ''' <summary>
  ''' A fresh point is built from the first coordinate of the ringing point and passed with the
  ''' route. Because the route is not Nothing, ShowInMap draws only the route and not this point.
  ''' </summary>
  Public Sub ShowInMap_Flugstrecke()

    If _Beringungen Is Nothing Then Exit Sub

    Dim mPoint As NetTopologySuite.Geometries.Point
    Dim mGeometrie As NetTopologySuite.Geometries.Geometry

    mPoint = _Beringungen.Beringung_Point

    ' A missing point or one without coordinates ends here, so no empty map is opened.
    If mPoint Is Nothing OrElse mPoint.Coordinates Is Nothing OrElse mPoint.Coordinates.Length = 0 Then Exit Sub

    mGeometrie = _App.NetObjects.Factory.CreatePoint(mPoint.Coordinates(0))
    ShowInMap(mGeometrie, Nothing, _Beringungen.Flugstrecke(Nothing, Nothing, False))

  End Sub

  Public Sub ShowInMap_Beringung()

    If _Beringungen Is Nothing Then Exit Sub

    Dim mPoint As NetTopologySuite.Geometries.Point
    Dim mGeometrie As NetTopologySuite.Geometries.Geometry

    mPoint = _Beringungen.Beringung_Point

    If mPoint Is Nothing OrElse mPoint.Coordinates Is Nothing OrElse mPoint.Coordinates.Length = 0 Then Exit Sub

    ' Only the ringing geometry is passed, so ShowInMap takes its single-point branch.
    mGeometrie = _App.NetObjects.Factory.CreatePoint(mPoint.Coordinates(0))
    ShowInMap(mGeometrie, Nothing, Nothing)

  End Sub

  ''' <summary>
  ''' Every recovery whose GUID equals the argument opens its own map dialog in turn; no match opens
  ''' nothing.
  ''' </summary>
  Public Sub ShowInMap_Wiederfund(GUID_Daten As String)

    If _Beringungen Is Nothing Then Exit Sub

    Dim mGeometrie As NetTopologySuite.Geometries.Geometry

    For i As Integer = 0 To _Beringungen.Wiederfunde_Count - 1
      If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Daten, _Beringungen.Wiederfund_GUID_Daten(i)) Then
        mGeometrie = _App.NetObjects.Factory.CreatePoint(_Beringungen.Wiederfund_Point(i))
        ShowInMap(Nothing, mGeometrie, Nothing)
      End If
    Next


  End Sub

  ''' <summary>
  ''' Creates the recovery dialog, lets the caller's action configure it and shows it modally. While
  ''' it is open, _frmEditBatBaseWiederfund refers to it; the Finally block clears that field even
  ''' when setup or the dialog throws, and Using then disposes the form.
  ''' </summary>
  Private Function ZeigeWiederfundDialog(Vorbereiten As Action(Of frmEditWiederfund)) As DialogResult
    Using mForm As New frmEditWiederfund
      _frmEditBatBaseWiederfund = mForm

      Try
        mForm.Application = _App
        Vorbereiten(mForm)
        Return mForm.ShowDialog(Me)
      Finally
        _frmEditBatBaseWiederfund = Nothing
      End Try
    End Using
  End Function

  ''' <summary>
  ''' Creates a new recovery prefilled from an existing one, with the ring number field disabled. It
  ''' needs the Write right, and the current ringing is stored first; if storing fails the dialog
  ''' never opens.
  ''' </summary>
  Public Sub Wiederfund_Duplicate(GUID_Daten As String)

    Dim Message As String = ""

    If Application.User.HasRights(clsEnums.eUserRights.Write, "", Message, "") = False Then
      If Message.Trim = "" Then Message = "Sie besitzen keine Berechtigung für diese Aktion."
      clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", Message, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
      Exit Sub
    End If

    If Not Beringung_Store(False) Then Exit Sub
    UseWaitCursor = True
    Me.Cursor = Cursors.WaitCursor
    ' DoEvents lets the wait cursor appear before the dialog is built.
    System.Windows.Forms.Application.DoEvents()

    If ZeigeWiederfundDialog(Sub(Form)
                               ' CreateNew runs before PresetFromDuplicate, so the copied values
                               ' go into a fresh record rather than the source one.
                               Form.CreateNew()
                               Form.Optionen_UseRingnummer = False
                               Form.Optionen_UseBeringer = True
                               Form.Optionen_AllowEdit = True
                               Form.PresetFromDuplicate(GUID_Daten)
                               Form.Refresh_View()
                             End Sub) <> DialogResult.OK Then
      UseWaitCursor = False
      Me.Cursor = Cursors.Default
      System.Windows.Forms.Application.DoEvents()
      Exit Sub
    End If

    ' After OK, the record data is reloaded, the extra data and the grid refreshed and listeners
    ' told of a possible ring number change; Add and Edit use the same order.
    _Beringungen.ResetData()

    UpdateZusatzData()
    FillDataGrid(False)
    RaiseEvent RingnummerChanged()

    UseWaitCursor = False
    Me.Cursor = Cursors.Default
    System.Windows.Forms.Application.DoEvents()

  End Sub

  ''' <summary>
  ''' Adds a recovery, optionally for a given ring, species and sex. Species and sex taken from the
  ''' form apply only when a ring number is passed, e.g. with Ringnummer "" both IDs stay 0 unless
  ''' passed in.
  ''' </summary>
  Public Sub Wiederfund_Add(Optional Ringnummer As String = "", Optional ID_Art As Integer = 0, Optional ID_Geschlecht As Integer = 0)

    Dim Message As String = ""
    Dim SetBeringungDirtyState As Boolean

    If Application.User.HasRights(clsEnums.eUserRights.Write, "", Message, "") = False Then
      If Message.Trim = "" Then Message = "Sie besitzen keine Berechtigung für diese Aktion."
      clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", Message, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
      Exit Sub
    End If

    SetBeringungDirtyState = False
    ' The flag passed to Beringung_Store is True only when the ring is this control's own and it
    ' has unsaved changes.
    If Ringnummer = Me.Ringnummer And _HasChanged Then SetBeringungDirtyState = True

    If Ringnummer.Trim <> "" Then
      ' IsNumber guards the CInt conversion, so a non-numeric or empty field leaves the ID at 0.
      If ID_Art = 0 And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(txtArt.Value) Then ID_Art = CInt(txtArt.Value)
      If ID_Geschlecht = 0 And NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(cboGeschlecht.Value) Then ID_Geschlecht = CInt(cboGeschlecht.Value)
    End If

    ' The ringing is stored before the dialog opens; a failed store cancels the add.
    If Not Beringung_Store(SetBeringungDirtyState) Then Exit Sub
    UseWaitCursor = True
    Me.Cursor = Cursors.WaitCursor
    System.Windows.Forms.Application.DoEvents()

    If ZeigeWiederfundDialog(Sub(Form)
                               Form.Optionen_UseRingnummer = True
                               Form.Optionen_UseBeringer = True
                               Form.Optionen_AllowEdit = True
                               Form.CreateNew(Ringnummer, ID_Art, ID_Geschlecht)
                             End Sub) <> DialogResult.OK Then
      UseWaitCursor = False
      Me.Cursor = Cursors.Default
      System.Windows.Forms.Application.DoEvents()
      Exit Sub
    End If

    _Beringungen.ResetData()
    UpdateZusatzData()

    FillDataGrid(False)
    RaiseEvent RingnummerChanged()

    UseWaitCursor = False
    Me.Cursor = Cursors.Default
    System.Windows.Forms.Application.DoEvents()

  End Sub

  ''' <summary>
  ''' Edits an existing recovery. It needs the Edit right rather than Write and does not store the
  ''' ringing first; editing inside the dialog is allowed only while Me.Living is True.
  ''' </summary>
  Public Sub Wiederfund_Edit(GUID_Daten As String)

    Dim Message As String = ""

    If Application.User.HasRights(clsEnums.eUserRights.Edit, "", Message, "") = False Then
      If Message.Trim = "" Then Message = "Sie besitzen keine Berechtigung für diese Aktion."
      clsTaskDialog.ZeigeMeldung(Nothing, "Keine Berechtigung", Message, Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
      Exit Sub
    End If

    UseWaitCursor = True
    Me.Cursor = Cursors.WaitCursor
    System.Windows.Forms.Application.DoEvents()

    If ZeigeWiederfundDialog(Sub(Form)
                               Form.Optionen_UseRingnummer = True
                               Form.Optionen_UseBeringer = True
                               Form.Optionen_AllowEdit = Me.Living
                               Form.LoadFromDatabase(GUID_Daten)
                               Form.Refresh_View()
                             End Sub) <> DialogResult.OK Then
      UseWaitCursor = False
      Me.Cursor = Cursors.Default
      System.Windows.Forms.Application.DoEvents()
      Exit Sub
    End If

    _Beringungen.ResetData()
    UpdateZusatzData()
    FillDataGrid(False)
    RaiseEvent RingnummerChanged()

    UseWaitCursor = False
    Me.Cursor = Cursors.Default
    System.Windows.Forms.Application.DoEvents()
  End Sub

  ''' <summary>
  ''' _SelectionInProgress is set around the bulk selection, and BeginUpdate and EndUpdate group the
  ''' grid changes so the grid is not redrawn for every row; the details refresh once inside that
  ''' block.
  ''' </summary>
  Public Sub SelectAll()

    _SelectionInProgress = True
    Me.Cursor = Cursors.WaitCursor
    Me.UseWaitCursor = True

    GridGroupingControl.BeginUpdate()

    GridGroupingControl.AllesAuswaehlen()
    RefreshDetails(False)

    GridGroupingControl.EndUpdate(True)

    Me.Cursor = Cursors.Default
    Me.UseWaitCursor = False
    _SelectionInProgress = False

  End Sub

  ''' <summary>
  ''' Clearing first makes this row the only selected one.
  ''' </summary>
  Public Sub SelectRow(RowIndex As Integer)

    GridGroupingControl.AuswahlLeeren()
    GridGroupingControl.ZeileAuswaehlen(RowIndex, True)

  End Sub

#Region "Context Menu"

  ''' <summary>
  ''' X and Y are screen coordinates; they are converted to grid client coordinates for the popup.
  ''' </summary>
  Public Sub ShowContextMenu_Wiederfunde(X As Int32, Y As Int32)
    _ContextMenu_DataGridView.ShowPopup(GridGroupingControl, GridGroupingControl.PointToClient(New System.Drawing.Point(X, Y)))
  End Sub

  ''' <summary>
  ''' Here the coordinates are converted relative to this control rather than the grid.
  ''' </summary>
  Public Sub ShowContextMenu_Beringung(X As Int32, Y As Int32)
    _ContextMenu_Beringung.ShowPopup(Me, PointToClient(New System.Drawing.Point(X, Y)))
  End Sub

  ''' <summary>
  ''' Runs a menu action by its constant, the same way a context menu click would.
  ''' </summary>
  Public Sub HandleContextAction(nMenuConstant As Integer)
    MenueAktion(nMenuConstant)
  End Sub

#End Region

#End Region

End Class
End Namespace
