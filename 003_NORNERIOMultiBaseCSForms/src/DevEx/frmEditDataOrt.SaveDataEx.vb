' Saves one edited field for a set of location records by building SQL statements from the edited
' field, the new value, a comma-separated GUID list and a caller-supplied Date_Changed expression.
' Most fields become a single UPDATE on tblGeometrie for every row whose GUID_Ort is in the list.
' Region, Biotop, ID_Toleranz and Hoehe are also written to the rows with the same GUID_Ort in
' tblDaten and tblTrash. The filter field rewrites the filter table instead of tblGeometrie. Every
' statement runs through _App.NetObjects.Access.Execute on the shared OLEDB connection with the
' current OLEDBTransaction, so all writes join whatever transaction the caller has open.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components

Namespace DevEx

    Partial Public Class frmEditDataOrt
        Inherits NORNERIO.Standard.Controls.DevEx.frmBase

#Region "Speichern"

        ''' <summary>
        ''' Schreibt den Wert eines Edit-Feldes nach dem Bearbeiten in die Datenbank 
        ''' </summary>
        ''' <param name="nEditDataField">Welches Edit-Feld wurde bearbeitet</param>
        ''' <param name="Value">Neuer Wert</param>
        ''' <param name="GUIDs">GUIDs der Datensätze die bearbeitet werden sollen</param>
        ''' <param name="DateChanged">Änderungsdatum 'jetzt'</param>
        ''' <remarks>
        ''' <para>Stand: 01.12.2009</para> 
        ''' </remarks>
        Private Sub SaveDataEx(ByVal nEditDataField As eEditDataFieldOrte, ByVal Value As String, ByVal GUIDs As String, ByVal DateChanged As String)

            ' Value is trimmed and lower-cased before the comparison, so " - Keine Auswahl - "
            ' also matches. Matching values become "", so every branch below treats the combo's
            ' "no selection" entry the same as an empty input and clears the column.
            If Value.Trim.ToLower = "- keine Auswahl -".ToLower Then
                Value = ""
            End If

            ' There is no Case Else, so a field value not listed here writes nothing and returns
            ' without error. GUIDs and DateChanged are concatenated verbatim into every statement,
            ' so they must already be valid SQL literals, e.g. a quoted, comma-separated GUID list
            ' and a date expression.
            Select Case nEditDataField

                ' The GUID-reference columns use one pattern: an empty value or Guid.Empty is
                ' stored as NULL, and anything else is formatted as a GUID literal.
                Case eEditDataFieldOrte.GUID_Bearbeiter

                    Dim nStrSQL As String

                    ' Testing against Guid.Empty as well as "" means a lookup that returned the
                    ' empty GUID clears the reference instead of storing a GUID that points at no
                    ' record.
                    If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString()) Then
                        nStrSQL = "UPDATE tblGeometrie SET GUID_User=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        ' GUID values go through FormatGUID together with the connection instead
                        ' of FormatValue, which the plain text columns further down use.
                        nStrSQL = "UPDATE tblGeometrie SET GUID_User=" & clsGlobalFunctions.FormatGUID(Value, _App.Database.OLEDBConnection, ",", True) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    ' The statement is sent on the shared connection with the current
                    ' OLEDBTransaction and the configured timeout, so it commits or rolls back
                    ' together with the other writes in that transaction.
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same NULL-or-GUID rule as above, applied to GUID_Betreuer.
                Case eEditDataFieldOrte.GUID_Betreuer

                    Dim nStrSQL As String

                    If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString()) Then
                        nStrSQL = "UPDATE tblGeometrie SET GUID_Betreuer=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET GUID_Betreuer=" & clsGlobalFunctions.FormatGUID(Value, _App.Database.OLEDBConnection, ",", True) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same NULL-or-GUID rule, applied to GUID_Paechter.
                Case eEditDataFieldOrte.GUID_Paechter

                    Dim nStrSQL As String

                    If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString()) Then
                        nStrSQL = "UPDATE tblGeometrie SET GUID_Paechter=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET GUID_Paechter=" & clsGlobalFunctions.FormatGUID(Value, _App.Database.OLEDBConnection, ",", True) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                Case eEditDataFieldOrte.GUID_Wasserentsorger

                    Dim nStrSQL As String

                    If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString()) Then
                        nStrSQL = "UPDATE tblGeometrie SET GUID_Bearbeiter=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET GUID_Bearbeiter=" & clsGlobalFunctions.FormatGUID(Value, _App.Database.OLEDBConnection, ",", True) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same NULL-or-GUID rule, applied to GUID_Eigentuemer.
                Case eEditDataFieldOrte.GUID_Eigentuemer

                    Dim nStrSQL As String

                    If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString()) Then
                        nStrSQL = "UPDATE tblGeometrie SET GUID_Eigentuemer=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET GUID_Eigentuemer=" & clsGlobalFunctions.FormatGUID(Value, _App.Database.OLEDBConnection, ",", True) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Free-text column. It clears to NULL when empty and is otherwise formatted with
                ' the default FormatValue call.
                Case eEditDataFieldOrte.Bemerkung

                    Dim nStrSQL As String

                    ' The Guid.Empty test is kept here too, so a remark whose text equals the
                    ' empty GUID string is stored as NULL rather than as text.
                    If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString()) Then
                        nStrSQL = "UPDATE tblGeometrie SET Bemerkung=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET Bemerkung=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Free-text column with the same NULL-on-empty rule as Bemerkung.
                Case eEditDataFieldOrte.Gewaesser

                    Dim nStrSQL As String

                    If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString()) Then
                        nStrSQL = "UPDATE tblGeometrie SET Gewaesser=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET Gewaesser=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' The lookup-ID columns from here on store 0 instead of NULL when cleared and have
                ' no Guid.Empty test. For example, "- keine Auswahl -" becomes "" at the top and
                ' is written as ID_Gewaessertyp=0.
                Case eEditDataFieldOrte.Gewaessertyp

                    Dim nStrSQL As String

                    If Value.Trim = "" Then
                        nStrSQL = "UPDATE tblGeometrie SET ID_Gewaessertyp=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        ' A non-empty value is passed to FormatValue unchanged, so the caller must
                        ' supply the lookup ID as text, e.g. "3".
                        nStrSQL = "UPDATE tblGeometrie SET ID_Gewaessertyp=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same 0-on-empty lookup rule, applied to ID_Einzugsgebiet.
                Case eEditDataFieldOrte.Einzugsgebiet

                    Dim nStrSQL As String

                    If Value.Trim = "" Then
                        nStrSQL = "UPDATE tblGeometrie SET ID_Einzugsgebiet=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET ID_Einzugsgebiet=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same 0-on-empty lookup rule, applied to ID_Naturraum.
                Case eEditDataFieldOrte.Naturraum

                    Dim nStrSQL As String

                    If Value.Trim = "" Then
                        nStrSQL = "UPDATE tblGeometrie SET ID_Naturraum=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET ID_Naturraum=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same 0-on-empty lookup rule, applied to ID_Status.
                Case eEditDataFieldOrte.Status

                    Dim nStrSQL As String

                    If Value.Trim = "" Then
                        nStrSQL = "UPDATE tblGeometrie SET ID_Status=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET ID_Status=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same 0-on-empty lookup rule, applied to ID_Kastentyp.
                Case eEditDataFieldOrte.Kastentyp

                    Dim nStrSQL As String

                    If Value.Trim = "" Then
                        nStrSQL = "UPDATE tblGeometrie SET ID_Kastentyp=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET ID_Kastentyp=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same 0-on-empty lookup rule, applied to ID_Landschaftstyp.
                Case eEditDataFieldOrte.Landschaftstyp

                    Dim nStrSQL As String

                    If Value.Trim = "" Then
                        nStrSQL = "UPDATE tblGeometrie SET ID_Landschaftstyp=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET ID_Landschaftstyp=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same 0-on-empty lookup rule, applied to ID_Biberrevierdetail.
                Case eEditDataFieldOrte.Biberrevierdetail

                    Dim nStrSQL As String

                    If Value.Trim = "" Then
                        nStrSQL = "UPDATE tblGeometrie SET ID_Biberrevierdetail=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET ID_Biberrevierdetail=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Text column that clears to NULL on an empty value or Guid.Empty, otherwise it is
                ' written through FormatValue.
                Case eEditDataFieldOrte.Nummer

                    Dim nStrSQL As String

                    If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString()) Then
                        nStrSQL = "UPDATE tblGeometrie SET Nummer=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET Nummer=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same NULL-on-empty text rule, applied to Synonyme.
                Case eEditDataFieldOrte.Synonyme

                    Dim nStrSQL As String

                    If Value.Trim = "" Or clsGlobalFunctions.GUID_Equal(Value, System.Guid.Empty.ToString()) Then
                        nStrSQL = "UPDATE tblGeometrie SET Synonyme=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET Synonyme=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Region is kept in tblGeometrie and also in the data rows, so one value change
                ' produces three UPDATEs.
                Case eEditDataFieldOrte.Region

                    Dim nStrSQL As String
                    ' The second statement carries the #TABELLE# placeholder, so one SET and WHERE
                    ' text can be reused for tblDaten and tblTrash by string replacement.
                    Dim nStrSQL2 As String

                    If Value.Trim = "" Then
                        nStrSQL = "UPDATE tblGeometrie SET Region=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                        nStrSQL2 = "UPDATE #TABELLE# SET Region=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        ' Unlike the other text columns, Region uses the extended FormatValue
                        ' call, which also receives the database's DBMS. Both statements use the
                        ' identical call, so all three tables receive the same literal.
                        nStrSQL = "UPDATE tblGeometrie SET Region=" & clsGlobalFunctions.FormatValue(Value, True, True, "", _App.Database.DBMS, True) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                        nStrSQL2 = "UPDATE #TABELLE# SET Region=" & clsGlobalFunctions.FormatValue(Value, True, True, "", _App.Database.DBMS, True) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                    ' These rows in tblDaten and tblTrash are matched by the same GUID_Ort list,
                    ' and their Date_Changed gets the same expression as tblGeometrie.
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL2.Replace("#TABELLE#", "tblDaten"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                    ' tblTrash is updated as well, so rows held there carry the new region if they
                    ' are ever brought back.
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL2.Replace("#TABELLE#", "tblTrash"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                    ' A cleared region skips the reference check, so only a real region text is
                    ' passed to CheckReferenz for the Regionen combo dataset.
                    If Value.Trim <> "" Then
                        _App.NetObjects.ComboBoxDatasets.CheckReferenz(Value, clsComboBoxDatasets.eComboDatasetTyp.Regionen)
                    End If

                ' The biotope type is stored in the Biotop column and follows the Region pattern:
                ' NULL when empty, plus copies into tblDaten and tblTrash.
                Case eEditDataFieldOrte.Biotoptyp

                    Dim nStrSQL As String
                    Dim nStrSQL2 As String

                    If Value.Trim = "" Then
                        nStrSQL = "UPDATE tblGeometrie SET Biotop=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                        nStrSQL2 = "UPDATE #TABELLE# SET Biotop=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET Biotop=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                        nStrSQL2 = "UPDATE #TABELLE# SET Biotop=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                    ' Das Biotop wurde geändert also wird die Aktualisierung der ZUSTAND_KARTE Felder noch nicht richtig stattgefunden haben
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL2.Replace("#TABELLE#", "tblDaten"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                    ' Same replacement for tblTrash, so trashed rows stay consistent with the
                    ' geometry.
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL2.Replace("#TABELLE#", "tblTrash"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' ID_Toleranz is written as 0 when cleared, like the other lookup IDs, but is also
                ' copied into tblDaten and tblTrash.
                Case eEditDataFieldOrte.Toleranzbereich

                    Dim nStrSQL As String
                    Dim nStrSQL2 As String

                    If Value.Trim = "" Then
                        nStrSQL = "UPDATE tblGeometrie SET ID_Toleranz=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                        nStrSQL2 = "UPDATE #TABELLE# SET ID_Toleranz=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET ID_Toleranz=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                        nStrSQL2 = "UPDATE #TABELLE# SET ID_Toleranz=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    ' Eine Aktualisierung ist nicht notwendig. Wird direkt bei der Eingabe erledigt indem die GC vom Toleranzbereich wieder gelöscht wird 
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                    ' These two statements are built from the same nStrSQL2 text as the
                    ' tblGeometrie statement, so all three tables end up with the same tolerance
                    ' ID.
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL2.Replace("#TABELLE#", "tblDaten"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL2.Replace("#TABELLE#", "tblTrash"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same 0-on-empty lookup rule, applied to ID_Qualitaet; nothing is copied into the
                ' data tables.
                Case eEditDataFieldOrte.Qualitaet

                    Dim nStrSQL As String

                    If Value.Trim = "" Then
                        nStrSQL = "UPDATE tblGeometrie SET ID_Qualitaet=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET ID_Qualitaet=" & clsGlobalFunctions.FormatValue(Value) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Numeric fields exit silently when IsNumber rejects the value, so nothing is
                ' written and the caller is not told.
                Case eEditDataFieldOrte.Hoehe

                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                        Exit Sub
                    End If

                    Dim nStrSQL As String
                    Dim nStrSQL2 As String

                    ' Only a trimmed value of exactly "0" clears the altitude to NULL. Other
                    ' spellings of zero such as "0.0" fail this test and go through FormatValue as
                    ' a number.
                    If Value.Trim = "0" Then
                        nStrSQL = "UPDATE tblGeometrie SET Hoehe=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                        nStrSQL2 = "UPDATE #TABELLE# SET Hoehe=NULL, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        ' The altitude is passed to FormatValue with both flags False, unlike the
                        ' default call used for the text columns. Both statements use the same
                        ' call, so tblGeometrie, tblDaten and tblTrash receive the same literal.
                        nStrSQL = "UPDATE tblGeometrie SET Hoehe=" & clsGlobalFunctions.FormatValue(Value, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                        nStrSQL2 = "UPDATE #TABELLE# SET Hoehe=" & clsGlobalFunctions.FormatValue(Value, False, False) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    ' Bereitgestellt für alle Objekte. Evtl. bessere Geschwindigkeit  
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                    ' The altitude is copied into the data rows and the trash rows of the same
                    ' locations.
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL2.Replace("#TABELLE#", "tblDaten"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL2.Replace("#TABELLE#", "tblTrash"), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Boolean flags arrive as numeric text and are rejected silently unless IsNumber
                ' accepts them.
                Case eEditDataFieldOrte.Flag_Service

                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                        Exit Sub
                    End If

                    Dim nStrSQL As String

                    ' Clearing the service flag only affects rows whose Date_Service_Upload is
                    ' still NULL, so a row already uploaded keeps Flag_Service set. Setting the
                    ' flag, below, has no such limit.
                    If Value.Trim = "0" Then
                        nStrSQL = "UPDATE tblGeometrie SET Flag_Service=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ") AND Date_Service_Upload IS NULL"
                    Else
                        ' CBool on the numeric text turns any non-zero number into True. For
                        ' example "1" or "-1" gives True, while "0.0" reaches this branch (it is
                        ' not exactly "0") and gives False. The Boolean is then rendered for the
                        ' connection by FormatBoolean.
                        nStrSQL = "UPDATE tblGeometrie SET Flag_Service=" & clsGlobalFunctions.FormatBoolean(CBool(Value), _App.Database.OLEDBConnection) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same flag pattern, applied to Flag_Schutzwuerdigkeit and without the upload-date
                ' restriction.
                Case eEditDataFieldOrte.Schutzwuerdigkeit

                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                        Exit Sub
                    End If

                    Dim nStrSQL As String

                    ' Clearing writes a literal 0, while setting goes through FormatBoolean, so
                    ' the stored "true" representation depends on that formatter.
                    If Value.Trim = "0" Then
                        nStrSQL = "UPDATE tblGeometrie SET Flag_Schutzwuerdigkeit=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET Flag_Schutzwuerdigkeit=" & clsGlobalFunctions.FormatBoolean(CBool(Value), _App.Database.OLEDBConnection) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' The FFH period flags 3 to 7 each follow the same numeric-check,
                ' 0-or-FormatBoolean pattern on their own column.
                Case eEditDataFieldOrte.Flag_FFHZeitraum_3

                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                        Exit Sub
                    End If

                    Dim nStrSQL As String

                    If Value.Trim = "0" Then
                        nStrSQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_3=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_3=" & clsGlobalFunctions.FormatBoolean(CBool(Value), _App.Database.OLEDBConnection) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same FFH flag pattern, applied to Flag_FFHZeitraum_4.
                Case eEditDataFieldOrte.Flag_FFHZeitraum_4

                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                        Exit Sub
                    End If

                    Dim nStrSQL As String

                    If Value.Trim = "0" Then
                        nStrSQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_4=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_4=" & clsGlobalFunctions.FormatBoolean(CBool(Value), _App.Database.OLEDBConnection) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same FFH flag pattern, applied to Flag_FFHZeitraum_5.
                Case eEditDataFieldOrte.Flag_FFHZeitraum_5

                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                        Exit Sub
                    End If

                    Dim nStrSQL As String

                    If Value.Trim = "0" Then
                        nStrSQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_5=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_5=" & clsGlobalFunctions.FormatBoolean(CBool(Value), _App.Database.OLEDBConnection) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same FFH flag pattern, applied to Flag_FFHZeitraum_6.
                Case eEditDataFieldOrte.Flag_FFHZeitraum_6

                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                        Exit Sub
                    End If

                    Dim nStrSQL As String

                    If Value.Trim = "0" Then
                        nStrSQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_6=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_6=" & clsGlobalFunctions.FormatBoolean(CBool(Value), _App.Database.OLEDBConnection) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' Same FFH flag pattern, applied to Flag_FFHZeitraum_7.
                Case eEditDataFieldOrte.Flag_FFHZeitraum_7

                    If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                        Exit Sub
                    End If

                    Dim nStrSQL As String

                    If Value.Trim = "0" Then
                        nStrSQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_7=0, Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    Else
                        nStrSQL = "UPDATE tblGeometrie SET Flag_FFHZeitraum_7=" & clsGlobalFunctions.FormatBoolean(CBool(Value), _App.Database.OLEDBConnection) & ", Date_Changed=" & DateChanged & " WHERE GUID_Ort IN (" & GUIDs & ")"
                    End If

                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                ' The filter mark is kept as rows in the table named by FilterTableOrte rather
                ' than as a column of tblGeometrie. Marked means a row exists, so saving deletes
                ' and re-inserts rows instead of updating them.
                Case eEditDataFieldOrte.Filter

                    ' How the filter rows are written depends on the database system. For Access
                    ' no statement is executed in this branch.
                    Select Case _App.Database.DBMS

                        Case eDBMS.Access

                        ' PostgreSQL gets a set-based insert that reads the GUIDs back from
                        ' tblGeometrie.
                        Case eDBMS.PostgreSQL

                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                                Exit Sub
                            End If

                            Dim nStrSQL As String

                            ' Existing filter rows for the selected locations are always removed
                            ' first. Re-marking therefore never creates duplicates, and a value of
                            ' "0" ends with the rows simply gone.
                            nStrSQL = "DELETE FROM " & _App.Database.FilterTableOrte & " WHERE GUID_Ort IN (" & GUIDs & ")"
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                            If Value.Trim <> "0" Then
                                ' The INSERT ... SELECT only creates rows for GUIDs that exist in
                                ' tblGeometrie, and Flag_Filter is written as the text literal
                                ' 'True'.
                                nStrSQL = "INSERT INTO " & _App.Database.FilterTableOrte & " (GUID_Ort,Flag_Filter) (SELECT GUID_Ort,'True' AS Flag_Filter FROM tblGeometrie WHERE GUID_Ort IN (" & GUIDs & "))"
                                _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                            End If

                        ' All other database systems insert one row per GUID with Flag_Filter=1,
                        ' after the same numeric check and the same delete.
                        Case Else
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Value) = False Then
                                Exit Sub
                            End If
                            Dim nStrSQL As String
                            ' The same delete-first step as in the PostgreSQL branch keeps at most
                            ' one filter row per location.
                            nStrSQL = "DELETE FROM " & _App.Database.FilterTableOrte & " WHERE GUID_Ort IN (" & GUIDs & ")"
                            _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)

                            If Value.Trim <> "0" Then

                                ' The GUID list is split on commas, so each part must already be a
                                ' complete literal, because it is inserted as-is.
                                Dim nArrIDs() As String = GUIDs.Split(","c)

                                For Each nID As String In nArrIDs

                                    ' Empty parts are skipped. For example, a list ending in a
                                    ' comma splits into one extra empty entry, which would
                                    ' otherwise produce "VALUES (,1)".
                                    If nID.Trim = "" Then
                                        Continue For
                                    End If

                                    ' Unlike the PostgreSQL branch, no check against tblGeometrie
                                    ' is made, so every non-empty entry in the list gets a filter
                                    ' row.
                                    nStrSQL = "INSERT INTO " & _App.Database.FilterTableOrte & " (GUID_Ort,Flag_Filter) VALUES (" & nID & ",1)"
                                    ' Each insert is a separate statement in the same transaction,
                                    ' so n locations cost n round trips after the delete.
                                    _App.NetObjects.Access.Execute(_App.Database.OLEDBConnection, nStrSQL, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
                                Next nID

                            End If

                    End Select

            End Select

        End Sub

#End Region

    End Class

End Namespace
