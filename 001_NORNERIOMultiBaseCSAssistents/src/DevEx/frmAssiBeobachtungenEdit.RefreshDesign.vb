' Drives the field-edit wizard for observations: it picks which field is edited, shows the
' matching input area and handles date entry and closing. FillFields loads the field combo from
' eEditDataField, keeping only fields that BeobachtungenEdit allows, and locks every editor before
' calling FillValues. RefreshDesign then hides all layout groups and unlocks just the one that
' fits the current EditDataField. Menu_Clicked and ShowDatePicker write dates as dd.MM.yyyy
' strings into the control that the same EditDataField selects, so both depend on that value being
' set first.
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports DevExpress.Utils.Menu
Imports NORNERIO.Standard
Imports System.Text
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.MultiBaseCS.UserControls.DevEx
Imports System.Drawing
Imports NORNERIO.Standard.GIS.DevEx
Imports DevExpress.XtraEditors.XtraMessageBox

Namespace DevEx

  Partial Public Class frmAssiBeobachtungenEdit
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' The command ID comes from the clicked menu item through clsContextMenu.KennungVon, or from
    ''' sTag when it is non-blank, so the same actions can be run without a menu. Any ID that
    ''' IsNumber rejects ends the call with no change.
    ''' </summary>
    Private Sub Menu_Clicked(sender As Object, e As EventArgs, Optional sTag As String = "")
      Dim intID As Object = Nothing
      If sTag.Trim() = "" Then
        intID = clsContextMenu.KennungVon(sender)
        If Not IsNumber(intID) Then Return
      Else
        If Not IsNumber(sTag) Then Return
        intID = sTag
      End If

      ' Lets pending window messages be processed before a value is changed or a modal dialog is
      ' opened.
      Global.System.Windows.Forms.Application.DoEvents()

      ' IDs 100001 (today), 100002 (pick) and 100003 (clear) act on txtEingabe_Wert for Datum and
      ' on txtGeprueft_GeprueftAm for GeprueftAll. For any other field or ID nothing happens.
      Select Case CType(intID, Integer)
        Case 100001 '"Heute"
          Select Case EditDataField
            Case eEditDataField.Datum
              Me.txtEingabe_Wert.Value = Now.Date.ToString("dd.MM.yyyy")

            ' set aside: field not in this version's eEditDataField
            ' Case eEditDataField.LegeDatum
            '   Me.txtEingabe_Wert.Value = Now.Date.ToString("dd.MM.yyyy")

            Case eEditDataField.GeprueftAll
              Me.txtGeprueft_GeprueftAm.Value = Now.Date.ToString("dd.MM.yyyy")
          End Select

        Case 100002 '"Datum  auswählen"
          Select Case EditDataField
            Case eEditDataField.Datum
              ShowDatePicker(Me.txtEingabe_Wert)

            ' set aside: field not in this version's eEditDataField
            ' Case eEditDataField.LegeDatum
            '   ShowDatePicker(Me.txtEingabe_Wert)

            Case eEditDataField.GeprueftAll
              ShowDatePicker(Me.txtGeprueft_GeprueftAm)
          End Select

        Case 100003 '"Datum leeren"
          Select Case EditDataField
            Case eEditDataField.Datum
              ' Ausgabe als String
              Me.txtEingabe_Wert.Value = ""

            ' set aside: field not in this version's eEditDataField
            ' Case eEditDataField.LegeDatum
              ' Ausgabe als String
            '   Me.txtEingabe_Wert.Value = ""

            Case eEditDataField.GeprueftAll
              Me.txtGeprueft_GeprueftAm.Value = ""
          End Select
      End Select
    End Sub

    ''' <summary>
    ''' Opens the date picker directly below the given control and writes the chosen date back only
    ''' when the dialog returns OK. The Using block disposes the dialog on every path.
    ''' </summary>
    Private Sub ShowDatePicker(oControl As Eingabe)
      Using dlgDatePicker As New Standard.Components.Forms.DevEx.frmDatePicker

        ' The control's Location is turned into screen coordinates through lcNewData, then moved
        ' down by Height - 1. For a control at (10, 40) with height 20, the dialog's top sits 19
        ' pixels below the control's screen top and overlaps its bottom edge by one pixel.
        Dim LayoutPosition As Point = Me.lcNewData.PointToScreen(oControl.Location)
        LayoutPosition.Offset(0, oControl.Height - 1)
        With dlgDatePicker
          .Location = LayoutPosition
          ' Future dates cannot be chosen, and the current text preselects a date only when IsDate
          ' accepts it.
          .MaxDate = Now.Date
          If IsDate(oControl.Value) = True Then
            .Datum = CDate(oControl.Value)
          End If

          If CType(.ShowDialog(Me), Global.System.Windows.Forms.DialogResult) = Global.System.Windows.Forms.DialogResult.OK Then
            oControl.Value = dlgDatePicker.Datum.ToString("dd.MM.yyyy")
          End If
        End With
      End Using
    End Sub

#Region "Wizard"
    ''' <summary>
    ''' DialogResult is set before Close so that the caller of ShowDialog gets Cancel here and OK in
    ''' WizardControl_Finish.
    ''' </summary>
    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
      Me.DialogResult = Global.System.Windows.Forms.DialogResult.Cancel
      Me.Close()
    End Sub

    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
      Me.DialogResult = Global.System.Windows.Forms.DialogResult.OK
      Me.Close()
    End Sub

    Private Sub WizardControl_AfterPageSelect(sender As Object, e As EventArgs) Handles WizardControl.AfterPageSelect
      ' Moving forward is blocked while Page_NewData is shown and allowed on every other page.
      Me.WizardControl.WeiterErlaubt = Me.WizardControl.SelectedPage IsNot Me.Page_NewData
    End Sub
#End Region

    ''' <summary>
    ''' LayoutVisibility.Never takes the item out of the layout, so the space of a hidden group is
    ''' not kept free.
    ''' </summary>
    Private Sub BereichZeigen(Bereich As BaseLayoutItem, Sichtbar As Boolean)
      Bereich.Visibility = If(Sichtbar, LayoutVisibility.Always, LayoutVisibility.Never)
    End Sub

    ''' <summary>
    ''' Layout is suspended so that many combo items and read-only changes are applied in one pass
    ''' before the form redraws.
    ''' </summary>
    Private Sub FillFields()
      Me.cboField.SuspendLayout()
      Me.SuspendLayout()

      With Me.cboField
        .Clear()
        ' Reads every member of eEditDataField as an Integer. This relies on the enum having
        ' Integer as its underlying type.
        Dim allFields = CType([Enum].GetValues(GetType(eEditDataField)), Integer())
        For Each MyField In allFields
          If (Not Me.BeobachtungenEdit.AllowEditField(CType(MyField, eEditDataField))) Then Continue For
          ' In group mode a field also has to support editing by GUID group. Because And is used,
          ' CanEditDataWithGUIDGroup is called even when IsGroupModus is False.
          If Me.IsGroupModus And Not Me.BeobachtungenEdit.CanEditDataWithGUIDGroup(CType(MyField, eEditDataField)) Then Continue For

          .AddItem(MyField, Me.BeobachtungenEdit.EditDataFieldCaption(CType(MyField, eEditDataField)), "", Nothing)
        Next
        ' The placeholder gets value 0, and RefreshDesign returns False for any field value below
        ' 1, so choosing it shows no input area.
        .AddItem(0, "- Feld auswählen -", "", Nothing)
        .Value = CStr(Me.EditDataField_Init)
      End With

      ' Every editor starts read-only. RefreshDesign unlocks only the editor that belongs to the
      ' chosen field.
      Me.txtFilterTextBox_Wert.IsReadOnly = True
      Me.txtEingabe_Wert.IsReadOnly = True
      Me.txtGeprueft_GeprueftAm.IsReadOnly = True
      Me.txtGeprueft_GeprueftDurch.IsReadOnly = True
      Me.FillValues()

      Me.cboField.ResumeLayout()
      Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="IsShowErrorPanel">Fehlerpanel anzeigen?</param>
    ''' <returns>True, wenn nicht bereits serverseitig eine Fehlerprüfung erforderlich ist.</returns>
    Private Function RefreshDesign(IsShowErrorPanel As Boolean) As Boolean
      ' Every group is hidden first so that switching fields never leaves the previous field's
      ' area visible.
      Me.BereichZeigen(Me.grpEingabe, False)
      Me.BereichZeigen(Me.grpBemerkung, False)
      Me.BereichZeigen(Me.grpFilterTextBox, False)
      Me.BereichZeigen(Me.grpFundpunkt, False)
      Me.BereichZeigen(Me.grpGeprueft, False)
      Me.BereichZeigen(grpStatusError, False)

      ' With the error panel shown the method stops early. The special-function items keep
      ' whatever visibility they had before.
      If IsShowErrorPanel Then
        Me.BereichZeigen(grpStatusError, True)
        Return False
      End If

      Me.BereichZeigen(Me.itemEingabeSpecial, False)
      Me.BereichZeigen(Me.itemFilterSpecial, False)

      ' Without a database connection, or with the placeholder (0) selected, every group stays
      ' hidden and False is returned.
      If Me.Application.Database.OLEDBConnection Is Nothing Then Return False
      If CInt(Me.EditDataField) < 1 Then Return False

      Select Case CType(EditDataField, eEditDataField)
        Case eEditDataField.GeprueftAll
          Me.BereichZeigen(Me.grpGeprueft, True)
          Me.txtGeprueft_GeprueftAm.IsReadOnly = False
          Me.txtGeprueft_GeprueftDurch.IsReadOnly = False

        ' set aside: field not in this version's eEditDataField
        ' Case eEditDataField.ArealKartierung, eEditDataField.BodenartenKartierung, eEditDataField.ArtenKartierung
        '   Me.BereichZeigen(Me.grpFilterTextBox, True)
        '   Me.txtFilterTextBox_Wert.IsReadOnly = False

          ' The species search button is offered only for normal mapping without an add-in.
        '   If Me.ID_AddIn = eAddInType.Unbekannt Then
        '     Me.cmdFilterTextBox_SpecialFunction.Text = "Artensuche"
        '     Me.BereichZeigen(Me.itemFilterSpecial, True)
        '   End If

        Case eEditDataField.GUID_Ort
          ' The place can only be set through the box's button and removed through the special
          ' command, because the box itself stays read-only.
          Me.BereichZeigen(Me.grpEingabe, True)
          Me.txtEingabe_Wert.IsButtonVisible = True
          Me.txtEingabe_Wert.IsReadOnly = True
          Me.txtEingabe_Wert.ButtonToolTip = "Ort auswählen ..."
          Me.cmdEingabe_SpecialFunction.Text = "Ortszuordnung löschen"
          Me.BereichZeigen(Me.itemEingabeSpecial, True)

        Case eEditDataField.Hoehe
          Me.BereichZeigen(Me.grpEingabe, True)
          Me.txtEingabe_Wert.IsButtonVisible = False
          Me.txtEingabe_Wert.IsReadOnly = False

          ' Height and place name can be typed in, and the special command offers to calculate
          ' them.
          Me.cmdEingabe_SpecialFunction.Text = "Höhen berechnen"
          Me.BereichZeigen(Me.itemEingabeSpecial, True)

        Case eEditDataField.Ortsbezeichnung
          Me.BereichZeigen(Me.grpEingabe, True)
          Me.txtEingabe_Wert.IsButtonVisible = False
          Me.txtEingabe_Wert.IsReadOnly = False

          Me.cmdEingabe_SpecialFunction.Text = "Ortsbezeichnung ermitteln"
          Me.BereichZeigen(Me.itemEingabeSpecial, True)

        ' This field shows no input area, yet the function still returns True.
        ' set aside: field not in this version's eEditDataField
        ' Case eEditDataField.GeoFormRecno
        '   Me.BereichZeigen(Me.grpEingabe, False)

        Case eEditDataField.Fundpunkt
          ' The find point is shown read-only and without a button, so it cannot be changed here.
          Me.BereichZeigen(Me.grpFundpunkt, True)
          Me.txtEingabe_Fundpunkt.IsButtonVisible = False
          Me.txtEingabe_Fundpunkt.IsReadOnly = True

        Case eEditDataField.Bemerkung
          Me.BereichZeigen(Me.grpBemerkung, True)
          Me.txtEingabe_Wert.IsButtonVisible = False
          Me.txtEingabe_Wert.IsReadOnly = False

        Case eEditDataField.WeitereBeobachter, eEditDataField.Anzahl
          Me.BereichZeigen(Me.grpEingabe, True)
          Me.txtEingabe_Wert.IsButtonVisible = False
          Me.txtEingabe_Wert.IsReadOnly = False

        Case eEditDataField.Datum
          Me.BereichZeigen(Me.grpEingabe, True)
          ' A date can be typed in or picked through the button, which ties in with Menu_Clicked
          ' and ShowDatePicker.
          Me.txtEingabe_Wert.IsButtonVisible = True
          Me.txtEingabe_Wert.IsReadOnly = False

          Me.txtEingabe_Wert.ButtonToolTip = "Datum auswählen ..."

        ' Any field not listed above is picked in the filter text box when it has a list (the species,
        ' a reference field: FieldList), else typed into the value box.
        Case Else
          If EditDataField = eEditDataField.Art OrElse FieldList <> 0 Then
            Me.BereichZeigen(Me.grpFilterTextBox, True)
            Me.txtFilterTextBox_Wert.IsReadOnly = False
          Else
            Me.BereichZeigen(Me.grpEingabe, True)
            Me.txtEingabe_Wert.IsButtonVisible = False
            Me.txtEingabe_Wert.IsReadOnly = False
          End If
      End Select

      ' True means an input layout for a real field was applied.
      Return True
    End Function

    ''' <summary>
    ''' 
    ''' </summary>
    ''' <param name="ID_AddIn">Kennung des AddIn-Typs (0=normale Kartierung)</param>
    ''' <returns>Liste der Arten-IDs (AddIn), die gültig sind, ansonsten ""</returns>
    ''' <remarks></remarks>
    Private Function Get_ID_Art_Valid_In_SQL(ID_AddIn As eAddInType) As String
      ' Builds a comma-separated list of the species IDs that are valid for the add-in type.
      Dim sbFilter As New StringBuilder()

      ' Normal mapping (Unbekannt) has no species restriction, so an empty string is returned.
      If ID_AddIn = eAddInType.Unbekannt Then Return ""

      Dim clsAddInList As New clsAddInDataList() With {
        .Application = Me.Application,
        .AddInType = ID_AddIn
      }

      Dim intIDArtList As List(Of Integer) = clsAddInList.ID_Arten

      If intIDArtList IsNot Nothing Then
        ' IDs 5, 12 and 40 give "5,12,40". The list has no spaces or brackets and is empty when
        ' ID_Arten is Nothing or has no items.
        For Each ID_Art In intIDArtList
          If sbFilter.Length > 0 Then sbFilter.Append(",")
          sbFilter.Append(ID_Art)
        Next
      End If

      Return sbFilter.ToString()
    End Function

  End Class
End Namespace
