' Decides which input panel the observation edit form shows for the current EditDataField, and
' joins the species IDs of an add-in into a comma-separated string. RefreshDesign first hides
' every value panel. It then either shows only the error panel, or, once a database connection
' exists and a field is chosen, shows one panel and sets its read-only state, picker button and
' special-function command. Its Boolean result is True only when it reaches the field selection.
' Get_ID_Art_Valid_In_SQL reads the ID list from a clsAddInDataList and joins it.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports ComponentFactory.Krypton.Toolkit
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.Tables

Partial Class frmAssiBeobachtungenEdit
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "*** Konstanten, Enumerationen, ..."



#End Region

#Region "*** Variablen"
#End Region

#Region "*** Funktionen"

#Region "   RefreshDesign()"
    ''' <summary>
    ''' Alle Werte-Felder unsichtbar machen und dann entsprechend dem zu bearbeitenden
    ''' Datenfeld einblenden
    ''' </summary>
    Private Function RefreshDesign(ByVal IsShowErrorPanel As Boolean) As Boolean

        '---------------------------------------------------------------------
        ' Alle (!!!) Werte-Teilmasken unsichtbar machen
        panEingabe.Visible = False
        panEingabeBemerkung.Visible = False
        panFilterTextBox.Visible = False
        panFundpunkt.Visible = False
        panGeprueft.Visible = False
        panStatusError.Visible = False

        ' The error panel is shown on its own, and the function returns before the two
        ' special-function buttons are hidden, so those buttons keep whatever visibility they had
        ' before.
        If IsShowErrorPanel = True Then
            panStatusError.Visible = True
            Return False
        End If

        ' The buttons are hidden here so that only the cases below that need a special command
        ' make one visible again.
        cmdEingabe_SpecialFunction.Visible = False
        cmdFilterTextBox_SpecialFunction.Visible = False
        '---------------------------------------------------------------------
        If Application.Database.OLEDBConnection Is Nothing Then
            ' Without an open connection no editing panel is prepared, and all value panels stay
            ' hidden.
            Return False
        End If
        '---------------------------------------------------------------------

        If EditDataField < 1 Then
            ' Any EditDataField below 1 also ends with False and nothing shown.
            Return False
        End If

        Select Case EditDataField
            Case eEditDataField.beob_geprueft
                panGeprueft.Visible = True

                ' Both fields of the check panel are made editable each time, because a previous
                ' call may have left them read-only.
                txtGeprueft_GeprueftAm.IsReadOnly = False
                txtGeprueft_GeprueftDurch.IsReadOnly = False

            Case eEditDataField.art_dtsch,
             eEditDataField.art_bot,
             eEditDataField.syn_dtsch
                panFilterTextBox.Visible = True

                txtFilterTextBox_Wert.IsReadOnly = False

                ' SonderBefehl: Art-Suchmaske anzeigen:
                If ID_AddIn = 0 Then
                    ' The species search command is offered only when ID_AddIn is 0.
                    cmdFilterTextBox_SpecialFunction.Text = "Artensuche"
                    cmdFilterTextBox_SpecialFunction.Visible = True
                End If

            Case eEditDataField.ID_Ortsangabe,
             eEditDataField.schutzgrad   ' Schutzgrad zweifelhaft
                '                          (Aufbau identisch mit ID_Ortsangabe)
                panEingabe.Visible = True

                txtEingabe_Wert.IsButtonVisible = True

                ' The value is read-only here and is set only through the picker button, whose
                ' tooltip invites choosing a place.
                txtEingabe_Wert.IsReadOnly = True

                txtEingabe_Wert.ButtonToolTip = "Ort auswählen ..."

                ' SonderBefehl: Ortskoordinate löschen:
                cmdEingabe_SpecialFunction.Text = "Ortszuordnung löschen"
                cmdEingabe_SpecialFunction.Visible = True

            Case eEditDataField.ID_Hoehe
                panEingabe.Visible = True

                ' The height is typed in directly, so the picker button is hidden and the text is
                ' editable.
                txtEingabe_Wert.IsButtonVisible = False

                txtEingabe_Wert.IsReadOnly = False

                ' SonderBefehl: Höhen anhand einer DGM teils berechnen/teils ausrechnen:
                cmdEingabe_SpecialFunction.Text = "Höhen berechnen"
                cmdEingabe_SpecialFunction.Visible = True

            Case eEditDataField.flurname
                panEingabe.Visible = True

                txtEingabe_Wert.IsButtonVisible = False

                txtEingabe_Wert.IsReadOnly = False

                ' SonderBefehl: Flurname ändern anhand der Koordinaten ermitteln:
                cmdEingabe_SpecialFunction.Text = "Ortsbezeichnung ermitteln"
                cmdEingabe_SpecialFunction.Visible = True

            ' The find point number is shown read-only with no picker button, so it cannot be
            ' changed in this panel.
            Case eEditDataField.Fundpunktnummer
                panFundpunkt.Visible = True

                txtEingabe_Fundpunkt.IsButtonVisible = False

                txtEingabe_Fundpunkt.IsReadOnly = True

            Case eEditDataField.ID_Geburt
                ' No panel is shown for this field, yet the function still returns True.
                panEingabe.Visible = False

            Case eEditDataField.bemerkung
                panEingabeBemerkung.Visible = True

                ' The bemerkung case shows panEingabeBemerkung and sets the button and read-only
                ' state of txtEingabe_Wert.
                txtEingabe_Wert.IsButtonVisible = False

                txtEingabe_Wert.IsReadOnly = False

            Case eEditDataField.kartenblatt_digital,
                 eEditDataField.steckbrief_nr,
                 eEditDataField.individuenzahl,
                 eEditDataField.fundzustand,
                 eEditDataField.vorkommen_art,
                 eEditDataField.fundart,
                 eEditDataField.fundort,
                 eEditDataField.shape,
                 eEditDataField.buntmarkierung,
                 eEditDataField.netzkartenblatt,
                 eEditDataField.behandlung,
                 eEditDataField.FloraID,
                 eEditDataField.beob_GIS_geometrie,
                 eEditDataField.beob_GIS_charakter,
                 eEditDataField.nachname_bearb,
                 eEditDataField.vorname_bearb,
                 eEditDataField.beobachter,
                 eEditDataField.FundortID,
                 eEditDataField.Biotop_Name,
                 eEditDataField.groesse_objekt,
                 eEditDataField.meldedatum,
                 eEditDataField.geschlecht,
                 eEditDataField.entwicklungsstadium,
                 eEditDataField.verhalten,
                 eEditDataField.habitat,
                 eEditDataField.quelle,
                 eEditDataField.projekt,
                 eEditDataField.rechtswert,
                 eEditDataField.hochwert,
                 eEditDataField.quadrant,
                 eEditDataField.nachweismethode
                ' normales Editfeld (Eingabe)
                panEingabe.Visible = True

                ' All of these fields share one plain editable text box with no picker button and
                ' no special command.
                txtEingabe_Wert.IsButtonVisible = False

                txtEingabe_Wert.IsReadOnly = False

            Case eEditDataField.funddatum_bis, eEditDataField.fund_datum_exakt_bis
                panEingabe.Visible = True

                ' The date fields keep the text editable and also offer a picker button with a
                ' date tooltip.
                txtEingabe_Wert.IsButtonVisible = True

                txtEingabe_Wert.IsReadOnly = False

                txtEingabe_Wert.ButtonToolTip = "Datum auswählen ..."

            ' Any field not listed above falls back to the editable filter text box.
            Case Else
                ' aber erstmal ein Filter-Editfeld:
                panFilterTextBox.Visible = True

                txtFilterTextBox_Wert.IsReadOnly = False
        End Select

        ' Reached only after a database connection exists and a field is chosen.
        Return True

    End Function

#End Region

#Region "    Get_ID_Art_Valid_In_SQL()       "
    ''' <summary>
    ''' Inside this function the parameter ID_AddIn takes precedence over any form member of the
    ''' same name.
    ''' </summary>
    Private Function Get_ID_Art_Valid_In_SQL(ByVal ID_AddIn As clsEnums.eAddInType) As String


        ' NONE yields an empty string without creating the data list.
        If ID_AddIn = eAddInType.NONE Then
            Return ""
        End If

        Dim dlg As New clsAddInDataList
        With dlg
            .Application = Me.Application
            .AddInType = ID_AddIn
        End With
        ' Only the ID list is taken from the data list, and the list object is released right
        ' after.
        Dim ID_Arten As List(Of Integer) = dlg.ID_Arten
        dlg = Nothing

        Dim sbResult As New System.Text.StringBuilder

        ' A null list gives the same empty result as an empty one.
        If ID_Arten Is Nothing = False Then

            For Each iID As Integer In ID_Arten
                ' A comma is written before every ID except the first, so the list [12, 7, 30]
                ' becomes "12,7,30" with no trailing comma.
                If sbResult.Length > 0 Then
                    sbResult.Append(",")
                End If
                sbResult.Append(iID)
            Next

        End If

        Return sbResult.ToString

    End Function

#End Region

#End Region

End Class
