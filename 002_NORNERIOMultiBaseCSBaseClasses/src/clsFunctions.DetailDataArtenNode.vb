Imports System.Text
Imports NORNERIO.Standard.Components
Imports System.Drawing.Imaging
Imports NORNERIO.Standard.BaseClasses
Imports System.Drawing.Drawing2D
Imports NORNERIO.Standard.Controls
Imports Syncfusion.Windows.Forms.Grid
Imports System.Net.Mail
Imports System.Drawing.Printing

Partial Public Class clsFunctions

#Region " Declarations "

   ''' <summary>
   ''' Produces nine rows in fixed order (GUID_Daten, Merkmal, Datenbank-Herkunft, Referenz-Nr,
   ''' Erstellungsdatum, Ersteller, Besitzer, GUID_Ort, Erfassungsname), all as strings. A missing
   ''' value becomes an empty string instead of a null cell.
   ''' </summary>
   Public Function GetDetailData(ByVal oBeobachtung As clsBeobachtung) As DataTable

     Dim oDataRow As DataRow, sTypBez As String = ""

     ' The returned table is this field itself, so building a new one first disposes the instance
     ' the caller received last time.
     _DataTable_DetailData?.Dispose()
     _DataTable_DetailData = Nothing
     _DataTable_DetailData = New DataTable
     With _DataTable_DetailData
       .Columns.Add("Bezeichnung", Type.GetType("System.String"))
       .Columns.Add("Wert", Type.GetType("System.String"))
     End With

     'GUID_Daten
     oDataRow = _DataTable_DetailData.NewRow
     With oDataRow
       .Item("Bezeichnung") = "GUID_Daten"
       ' A blank GUID is shown as empty text. Otherwise it is normalised through FormatGUID_Std.
       If oBeobachtung.GUID_Daten.Trim = "" Then
         .Item("Wert") = ""
       Else
         .Item("Wert") = Standard.Components.clsGlobalFunctions.FormatGUID_Std(oBeobachtung.GUID_Daten)
       End If
     End With
     _DataTable_DetailData.Rows.Add(oDataRow)

     'Merkmal
     oDataRow = _DataTable_DetailData.NewRow
     With oDataRow
       .Item("Bezeichnung") = "Merkmal"
       .Item("Wert") = Standard.Components.clsGlobalFunctions.NZ(oBeobachtung.Merkmal, "")
     End With
     _DataTable_DetailData.Rows.Add(oDataRow)

     'Datenbank-Herkunft
     oDataRow = _DataTable_DetailData.NewRow
     With oDataRow
       .Item("Bezeichnung") = "Datenbank-Herkunft"
       ' The readable origin name wins over the GUID. The GUID is shown only when the name is
       ' empty, and nothing is shown when the GUID is blank, even if a name exists. Example: GUID
       ' set, name "" gives the formatted GUID; GUID blank, name "X" gives "".
       If oBeobachtung.GUID_Datenbankherkunft.Trim <> "" Then
         If Standard.Components.clsGlobalFunctions.NZ(oBeobachtung.Datenbankherkunft, "") = "" Then
           .Item("Wert") = Standard.Components.clsGlobalFunctions.FormatGUID_Std(oBeobachtung.GUID_Datenbankherkunft)
         Else
           .Item("Wert") = Standard.Components.clsGlobalFunctions.NZ(oBeobachtung.Datenbankherkunft, "")
         End If
       Else
         .Item("Wert") = ""
       End If
     End With
     _DataTable_DetailData.Rows.Add(oDataRow)

     'Referenz-Nr
     oDataRow = _DataTable_DetailData.NewRow
     With oDataRow
       .Item("Bezeichnung") = "Referenz-Nr"
       .Item("Wert") = Standard.Components.clsGlobalFunctions.NZ(oBeobachtung.ReferenzNr, "")
     End With
     _DataTable_DetailData.Rows.Add(oDataRow)

     'Erstellungsdatum
     oDataRow = _DataTable_DetailData.NewRow
     With oDataRow
       .Item("Bezeichnung") = "Erstellungsdatum"
       ' 01.01.1900 serves as the "no date" marker. Comparing the formatted day string ignores any
       ' time part, so 01.01.1900 14:30 is hidden too.
       If oBeobachtung.Date_Create.ToString("dd.MM.yyyy") = "01.01.1900" Then
         .Item("Wert") = ""
       Else
         .Item("Wert") = oBeobachtung.Date_Create.ToString("dd.MM.yyyy")
       End If
     End With
     _DataTable_DetailData.Rows.Add(oDataRow)

     'GUID_Creator
     oDataRow = _DataTable_DetailData.NewRow
     With oDataRow
       .Item("Bezeichnung") = "Ersteller"
       If oBeobachtung.GUID_Creator.Trim <> "" Then
         ' Resolves the creator GUID to a user name in tblUser on the application's connection and
         ' current transaction. If no name comes back (no match or null), the formatted GUID is
         ' shown instead. sTypBez is reused by the Besitzer row below, but each lookup reassigns
         ' it first.
         sTypBez = Standard.Components.clsGlobalFunctions.NZ(oBeobachtung.Application.NetObjects.Access.DLookup(oBeobachtung.Application.Database.OLEDBConnection, "UserName", "tblUser", "GUID_User" & _
                                                                  "=" & Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_Creator, oBeobachtung.Application.Database.OLEDBConnection, ",", True), oBeobachtung.Application.Database.CommandTimeOut, oBeobachtung.Application.Database.OLEDBTransaction, True), "")
         If sTypBez = "" Then
           .Item("Wert") = Standard.Components.clsGlobalFunctions.FormatGUID_Std(oBeobachtung.GUID_Creator)
         Else
           .Item("Wert") = sTypBez
         End If
       Else
         .Item("Wert") = ""
       End If
     End With
     _DataTable_DetailData.Rows.Add(oDataRow)

     'Besitzer
     oDataRow = _DataTable_DetailData.NewRow
     With oDataRow
       .Item("Bezeichnung") = "Besitzer"
       If oBeobachtung.GUID_User.Trim <> "" Then
         ' Same lookup as for Ersteller, applied to the owner GUID.
         sTypBez = Standard.Components.clsGlobalFunctions.NZ(oBeobachtung.Application.NetObjects.Access.DLookup(oBeobachtung.Application.Database.OLEDBConnection, "UserName", "tblUser", "GUID_User" & _
                                                                  "=" & Standard.Components.clsGlobalFunctions.FormatGUID(oBeobachtung.GUID_User, oBeobachtung.Application.Database.OLEDBConnection, ",", True), oBeobachtung.Application.Database.CommandTimeOut, oBeobachtung.Application.Database.OLEDBTransaction, True), "")
         If sTypBez = "" Then
           .Item("Wert") = Standard.Components.clsGlobalFunctions.FormatGUID_Std(oBeobachtung.GUID_User)
         Else
           .Item("Wert") = sTypBez
         End If
       Else
         .Item("Wert") = ""
       End If
     End With
     _DataTable_DetailData.Rows.Add(oDataRow)

     'GUID_Ort
     oDataRow = _DataTable_DetailData.NewRow
     With oDataRow
       .Item("Bezeichnung") = "GUID_Ort"
       If oBeobachtung.GUID_Ort.Trim = "" Then
         .Item("Wert") = ""
       Else
         .Item("Wert") = Standard.Components.clsGlobalFunctions.FormatGUID_Std(oBeobachtung.GUID_Ort)
       End If
     End With
     _DataTable_DetailData.Rows.Add(oDataRow)

     'Erfassungsname
     oDataRow = _DataTable_DetailData.NewRow
     With oDataRow
       .Item("Bezeichnung") = "Erfassungsname"
       ' Taken as is, without the NZ null handling used for the other text fields.
       .Item("Wert") = oBeobachtung.Erfassungsname
     End With
     _DataTable_DetailData.Rows.Add(oDataRow)

     Return _DataTable_DetailData

   End Function

   ''' <summary>
   ''' Returns the taxon ID the caller should record: the given ID, or the synonym's parent if the
   ''' user accepts the swap. Warnings about invalid or out-of-region taxa are informational only
   ''' and never change the result. An ID of 0 returns 0 without any dialog.
   ''' </summary>
   Public Function CheckSelectedArt(ByVal App As clsApplication, ByVal ID_Art As Integer) As Integer

     Dim ID_ParentArt As Integer
     Dim td As New Microsoft.Samples.TaskDialog()
     Dim dr As Integer = 0
     Dim A As clsArtData
     Dim sMessage As New Text.StringBuilder

     If ID_Art = 0 Then Return 0

     A = App.NetObjects.ArtData.ArtData(ID_Art)

     Select Case A.ID_TaxaStatus
       Case clsEnums.eTaxaStatus.TaxaSynonym
         ' For a synonym, tblArten.ID_Parent holds the valid taxon it points to, which is offered
         ' as the replacement.
         ID_ParentArt = App.NetObjects.Access.DLookup(App.Database.OLEDBConnection, "ID_Parent", "tblArten", "ID_Art=" & ID_Art, App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True)
         With td
           .WindowTitle = App.Version.AppTitle
           .MainInstruction = App.NetObjects.ArtData.ArtData(ID_Art).DisplayText & " ist ein Synonym."
           .MainIcon = Microsoft.Samples.TaskDialogIcon.Warning
           .Content = "Das von Ihnen ausgewählte Taxon ist ein Synonym zu " & vbNewLine & vbNewLine & App.NetObjects.ArtData.ArtData(ID_ParentArt).DisplayText & _
                      "." & vbNewLine & vbNewLine & "Möchten Sie anstatt des gewählten Synonyms dieses gültige Taxon erfassen?"
           .CommonButtons = Microsoft.Samples.TaskDialogCommonButtons.Yes Or Microsoft.Samples.TaskDialogCommonButtons.No
           .Width = 280
           dr = .Show()
         End With
         ' 6 is the Win32 IDYES result. Any other answer keeps the synonym's own ID.
         If dr = 6 Then ID_Art = ID_ParentArt
     End Select

     ' Reloads the taxon data after a swap, so the invalid-status and region checks below judge
     ' the taxon actually returned, not the synonym.
     If A.ID_Art <> ID_Art Then A = App.NetObjects.ArtData.ArtData(ID_Art)
     Select Case A.ID_TaxaStatus
       Case clsEnums.eTaxaStatus.TaxaUngueltig
         sMessage.Append("Das von Ihnen ausgewählte Taxon wurde als «nicht gültig» markiert.")
     End Select

     ' Bundesland 0 means no state is configured, so the regional check is skipped. It also runs
     ' only when the IsAlertBundeslandArten option is on.
     If App.System.Bundesland <> 0 Then
       If App.Optionen.Options.IsAlertBundeslandArten Then
         If Not A.Bundeslaender.Contains(App.System.Bundesland) Then
           ' Separates the regional message from an earlier invalid-status message so that both
           ' appear in one dialog.
           If sMessage.Length > 0 Then sMessage.Append(vbNewLine)
           sMessage.Append("Das von Ihnen gewählte Taxon ist im Bundesland " & Standard.Components.clsGlobalFunctions.GetBundeslandName(App.System.Bundesland) & " nicht gültig.")
         End If
       End If
     End If

     ' Reuses the same dialog object with an OK button only. Its result is ignored because the
     ' user may still record the taxon.
     If sMessage.Length > 0 Then
       With td
         .WindowTitle = App.Version.AppTitle
         .MainInstruction = "Das ausgewählte Taxon ist in " & Standard.Components.clsGlobalFunctions.GetBundeslandName(App.System.Bundesland) & " ungültig!"
         .MainInstruction = "Ungültiges Taxon!"
         .MainIcon = Microsoft.Samples.TaskDialogIcon.Warning
         .Content = sMessage.ToString
         .Footer = "Sie können das Taxon dennoch erfassen. Sie sollten jedoch prüfen, ob Ihre Eingabe korrekt ist."
         .FooterIcon = Microsoft.Samples.TaskDialogIcon.Information
         .ExpandFooterArea = True
         .CommonButtons = Microsoft.Samples.TaskDialogCommonButtons.Ok
         .Width = 280
         .Show()
       End With
     End If

     Return ID_Art

   End Function

   ''' <summary>
   ''' Builds a fresh 32-bit, 16×16 list on each call. Each image is stored under the same constant
   ''' that GetArtenNodeStyle returns as ImageKey.
   ''' </summary>
   Public Function GetArtenNodeImageList(ByVal Application As clsApplication) As ImageList

     Dim oImageList As New ImageList
     With oImageList
       .ColorDepth = ColorDepth.Depth32Bit
       .ImageSize = New Size(16, 16)
       .Images.Add(cBall_Glass_Blue, Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cBall_Glass_Blue))
       .Images.Add(cBall_Glass_Green, Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cBall_Glass_Green))
       .Images.Add(cBall_Glass_Grey, Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cBall_Glass_Grey))
       .Images.Add(cBall_Glass_Red, Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cBall_Glass_Red))
       .Images.Add(cBall_Glass_Yellow, Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cBall_Glass_Yellow))
       .Images.Add(cEqual_Small, Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cEqual_Small))
       .Images.Add(cErrorCross_Small, Application.NetObjects.RessourcenFiles.GetImage(NORNERIO.Standard.RessourcenFiles.eIcons16.cErrorCross_Small))
     End With
     Return oImageList

   End Function

   ''' <summary>
   ''' Font colour is always black. The image follows the species-type range, and the taxa status
   ''' can then override the font and, for synonyms, the image.
   ''' </summary>
   Public Function GetArtenNodeStyle(ByVal ID_Art As Integer, ByVal ID_Artentyp As Integer, ByVal ID_TaxaStatus As clsEnums.eTaxaStatus) As udtNodeStyle

     Dim udtStyle As New udtNodeStyle
     With udtStyle
       .FontColor = Color.Black
       .FontStyle = FontStyle.Regular
       .ImageKey = ""
     End With

     ' ID 0 gets the yellow ball and skips both type and status rules.
     If ID_Art = 0 Then
       udtStyle.ImageKey = cBall_Glass_Yellow
     Else

       ' Cases are tested in order, so ranges are cumulative. Examples: 50 gives grey, 100 gives
       ' blue, 140 gives green, 135 or 200 gives red.
       Select Case ID_Artentyp
         Case Is <= 90
           udtStyle.ImageKey = cBall_Glass_Grey
         Case Is <= 130
           udtStyle.ImageKey = cBall_Glass_Blue
         Case 140
           udtStyle.ImageKey = cBall_Glass_Green
         Case Else
           udtStyle.ImageKey = cBall_Glass_Red
       End Select

       Select Case ID_TaxaStatus
         ' A synonym replaces the type-based ball with the equals icon and italicises the text.
         Case clsEnums.eTaxaStatus.TaxaSynonym
           udtStyle.FontStyle = FontStyle.Italic
           udtStyle.ImageKey = cEqual_Small
         ' An invalid taxon keeps its type-based ball and is only struck through.
         Case clsEnums.eTaxaStatus.TaxaUngueltig
           udtStyle.FontStyle = FontStyle.Strikeout
       End Select
     End If

     Return udtStyle

   End Function

#End Region

 End Class
