' Builds rows for the LRT assessment table during an import of FFH monitoring data and cleans up
' each raw assessment before it is stored. AddRowFFHLRTBewertung takes one assessment and numbers
' it from the running _ID_Bewertung counter. It stamps the user, import and date columns and sends
' the raw Wert and Grund text to a double, integer or string column according to the data type.
' Text that cannot be stored as a number is added to the remark instead. The progress dialog's
' cancel handler stops nothing by itself; it only changes _WorkState.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.UserControls
Imports NORNERIO.Standard.RessourcenFiles

Partial Public Class clsImport_FFH_Monitoring_MDB
    Private _ShowProgress As Boolean = True

    Private _GUID_User As String = ""
    Private _GUID_Import As String = ""

    Private _ImportErrors As New List(Of clsLogItem)
    Private _ImportState As New clsImportStat


    ''' <summary>
    ''' Running row counter for ID_Bewertung; it starts at 0 for each instance, so the first added
    ''' row gets 1 and IDs are unique only within this instance.
    ''' </summary>
    Private _ID_Bewertung As Integer = 0

    ''' <summary>
    ''' Import progress state; the cancel handler moves it to CancelQuestioned and does nothing
    ''' else.
    ''' </summary>
    Private _WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport
    Private _CancelQuery As Boolean = False

    Public Delegate Sub WorkCanceledEventHandler()
    Public Delegate Sub WorkDoneEventHandler()

    Private Structure udtBewertungData
        Public GUID_Bewertung As String
        Public ID_KBSLRT As Integer
        Public ID_DataType As Integer
        Public Bewertung As Integer
        Public Bewertung_Gutachterlich As Integer
        Public Grenze_A As Double
        Public Grenze_C As Double
        Public Grund As String
        Public Bemerkung As String
        Public ID_Mapping As Integer
    End Structure

    ''' <summary>
    ''' Only stores the application object; the data table, progress dialog and import GUID used
    ''' below must be set up before rows are added.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

    ''' <summary>
    ''' A "No" answer leaves _WorkState unchanged, so the import goes on as if the button had not
    ''' been clicked.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            _WorkState = clsEnums.eImportState.CancelQuestioned
        End If
    End Sub

    
    ''' <summary>
    ''' Appends one assessment row to _DataTable_tblFFHLRTBewertung. Empty or non-positive ratings
    ''' are stored as DBNull, and the typed value goes into exactly one of Wert_Double, Wert_Long or
    ''' Wert_String.
    ''' </summary>
    Private Sub AddRowFFHLRTBewertung(ByVal GUID_Bewertung As String, _
                                      ByVal ID_LRT As Integer, _
                                      ByVal ID_KBSLRT As Integer, _
                                      ByVal ID_DataType As BaseClasses.clsEnums.eFFHDataType, _
                                      ByVal GUID_Ort As String, _
                                      ByVal Jahr As Integer, _
                                      ByVal Bewertung As Integer, _
                                      ByVal Bewertung_Gutachterlich As Integer, _
                                      ByVal Wert As String, _
                                      ByVal Grund As String, _
                                      ByVal Bemerkung As String, _
                                      ByVal Gutachterlich_Begruendung As String)
        Dim DT_Row As System.Data.DataRow = Nothing
        Dim p_Wert As String = ""

        DT_Row = Me._DataTable_tblFFHLRTBewertung.NewRow
        ' The counter is raised before any column is filled, so an exception further down still
        ' uses up an ID and leaves a gap.
        Me._ID_Bewertung += 1

        ' Caps the expert reasoning at 4000 characters before it is written; longer input is cut,
        ' not rejected.
        If Gutachterlich_Begruendung.Length > 4000 Then Gutachterlich_Begruendung = Gutachterlich_Begruendung.Substring(0, 4000)

        If Wert Is Nothing Then Wert = ""
        ' Drops Grund when it only repeats Wert, ignoring case and spaces, so the same text is not
        ' added to the remark twice. For example, Wert "B " with Grund "b" gives Grund "".
        If Grund.Trim.ToLower = Wert.Trim.ToLower Then Grund = ""
        ' An expert rating equal to the normal rating with no reasoning adds nothing; zeroing it
        ' makes it be stored as DBNull below.
        If Bewertung = Bewertung_Gutachterlich AndAlso Gutachterlich_Begruendung.Trim = "" Then Bewertung_Gutachterlich = 0

        With DT_Row
            .Item("ID_Bewertung") = Me._ID_Bewertung
            ' New Guid throws a FormatException on a malformed string, so each GUID argument must
            ' be in a valid GUID format.
            .Item("GUID_Bewertung") = New Guid(GUID_Bewertung)

            .Item("ID_LRT") = ID_LRT
            .Item("ID_KBSLRT") = ID_KBSLRT
            .Item("GUID_Ort") = New Guid(GUID_Ort)
            .Item("Jahr") = Jahr
            .Item("GUID_Beobachter") = DBNull.Value
            ' The user GUID comes from the application's current user, not from the _GUID_User
            ' field.
            .Item("GUID_User") = New Guid(Me.Application.User.GUID_User)
            .Item("Flag_Service") = 0

            .Item("Date_Create") = Now
            .Item("Date_Changed") = Now
            .Item("Date_Insert") = Now
            .Item("Date_Service_Upload") = DBNull.Value
            .Item("Date_Service_Download") = DBNull.Value

            .Item("GUID_Import") = New Guid(Me.GUID_Import)

            If Gutachterlich_Begruendung.Trim = "" Then
                .Item("Gutachterlich_Begruendung") = DBNull.Value
            Else
                .Item("Gutachterlich_Begruendung") = NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceSZ(Gutachterlich_Begruendung)
            End If

            ' Ratings of 0 or below mean "not rated" and are stored as DBNull.
            If Bewertung > 0 Then
                .Item("Bewertung") = Bewertung
            Else
                .Item("Bewertung") = DBNull.Value
            End If

            If Bewertung_Gutachterlich > 0 Then
                .Item("Bewertung_Gutachterlich") = Bewertung_Gutachterlich
            Else
                .Item("Bewertung_Gutachterlich") = DBNull.Value
            End If

            ' The data type decides how Wert and Grund are read. In each numeric branch Wert comes
            ' first, and Grund only fills the column if Wert did not.
            Select Case ID_DataType
                Case BaseClasses.clsEnums.eFFHDataType.Ja_Nein_Auswahl, BaseClasses.clsEnums.eFFHDataType.Anzahl_Prozent, BaseClasses.clsEnums.eFFHDataType.Gross_Klein_Auswahl, BaseClasses.clsEnums.eFFHDataType.Prozent_Prozent, BaseClasses.clsEnums.eFFHDataType.Anzahl_Anzahl, BaseClasses.clsEnums.eFFHDataType.Textdaten_Gutachten_Mehr
                    If Wert.Trim <> "" Then
                        ' A dot is changed to a comma before CDbl_DE, so "2.5" and "2,5" both give
                        ' 2.5.
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert) Then
                            .Item("Wert_Double") = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Wert.Replace(".", ","))
                        Else
                            ' Non-numeric values are kept as remark text, joined by "; ", for
                            ' example "Wert: viel; Grund: x".
                            If Bemerkung.Trim <> "" Then
                                Bemerkung &= "; "
                            End If
                            Bemerkung &= "Wert: " & Wert
                        End If
                    End If

                    If Grund.Trim <> "" Then
                        ' The IsDBNull check relies on the unset column still reading DBNull; a
                        ' numeric Grund then only fills Wert_Double when Wert gave no number.
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Grund) AndAlso IsDBNull(DT_Row.Item("Wert_Double")) Then
                            .Item("Wert_Double") = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(Grund.Replace(".", ","))
                        Else
                            If Bemerkung.Trim <> "" Then
                                Bemerkung &= "; "
                            End If
                            Bemerkung &= "Grund: " & Grund
                        End If
                    End If

                ' These types store a share between 0 and 1. The value is read as a percentage
                ' when it is above 1, then clamped to the range 0 to 1.
                Case BaseClasses.clsEnums.eFFHDataType.Status_Impact, BaseClasses.clsEnums.eFFHDataType.Prozent_Prozent_Auswahl_Mehrfach, BaseClasses.clsEnums.eFFHDataType.Prozent_Prozent_Auswahl_Mehrfach_Differenziert, BaseClasses.clsEnums.eFFHDataType.Prozent_Prozent_Auswahl_Mehrfach_Unterkategorien, BaseClasses.clsEnums.eFFHDataType.Prozent_Prozent_Auswahl_Mehrfach_Differenziert_Unterkategorien, BaseClasses.clsEnums.eFFHDataType.Maßnahme_Mehrfachauswahl
                    If Wert.Trim <> "" Then
                        p_Wert = Wert
                        ' Removes the percent sign so that "45 %" can be read as a number.
                        p_Wert = p_Wert.Replace("%", "").Trim

                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(p_Wert.Replace(".", ",")) Then
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(p_Wert.Replace(".", ",")) > 1 Then
                                ' p_Wert is a String, so the quotient is turned back into text and
                                ' parsed again below. For example, "45" becomes 0.45.
                                p_Wert = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(p_Wert.Replace(".", ",")) / 100
                            End If

                            ' Clamps the share to the range 0 to 1. For example, "150" becomes 1.5
                            ' and then 1, "-3" becomes 0, and an input of exactly "1" stays 1, not
                            ' 1 %.
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(p_Wert.Replace(".", ",")) > 1 Then p_Wert = 1
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(p_Wert.Replace(".", ",")) < 0 Then p_Wert = 0

                            .Item("Wert_Double") = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(p_Wert.Replace(".", ","))
                        Else
                            If Bemerkung.Trim <> "" Then
                                Bemerkung &= "; "
                            End If
                            Bemerkung &= "Wert: " & Wert
                        End If
                    End If

                    If Grund.Trim <> "" Then
                        p_Wert = Grund
                        p_Wert = p_Wert.Replace("%", "").Trim

                        ' Same percentage handling as for Wert, but applied to Grund, and only
                        ' when Wert did not already set Wert_Double.
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(p_Wert.Replace(".", ",")) AndAlso IsDBNull(DT_Row.Item("Wert_Double")) Then
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(p_Wert.Replace(".", ",")) > 1 Then
                                p_Wert = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(p_Wert.Replace(".", ",")) / 100
                            End If

                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(p_Wert.Replace(".", ",")) > 1 Then p_Wert = 1
                            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(p_Wert.Replace(".", ",")) < 0 Then p_Wert = 0

                            .Item("Wert_Double") = NORNERIO.Standard.BaseClasses.clsGlobalFunctions.CDbl_DE(p_Wert.Replace(".", ","))
                        Else
                            If Bemerkung.Trim <> "" Then
                                Bemerkung &= "; "
                            End If
                            Bemerkung &= "Grund: " & Grund
                        End If
                    End If

                ' These types store whole numbers in Wert_Long; non-numeric input goes into the
                ' remark.
                Case BaseClasses.clsEnums.eFFHDataType.Groess_Anzahlen, BaseClasses.clsEnums.eFFHDataType.Groess_Prozesse, BaseClasses.clsEnums.eFFHDataType.Groess_Anzahlen_erganzt, BaseClasses.clsEnums.eFFHDataType.Prozent_Prozent_erganzt, BaseClasses.clsEnums.eFFHDataType.Anzahl_Auswahl, BaseClasses.clsEnums.eFFHDataType.Nachweise_Erhaltungszustand
                    If Wert.Trim <> "" Then
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Wert) Then
                            ' CInt rounds any fraction instead of rejecting it.
                            .Item("Wert_Long") = CInt(Wert)
                        Else
                            If Bemerkung.Trim <> "" Then
                                Bemerkung &= "; "
                            End If
                            Bemerkung &= "Wert: " & Wert
                        End If
                    End If

                    If Grund.Trim <> "" Then
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(Grund) AndAlso IsDBNull(DT_Row.Item("Wert_Long")) Then
                            .Item("Wert_Long") = CInt(Grund)
                        Else
                            If Bemerkung.Trim <> "" Then
                                Bemerkung &= "; "
                            End If
                            Bemerkung &= "Grund: " & Grund
                        End If
                    End If

                ' All other data types store text. A bare grade letter A, B or C in Wert is
                ' replaced by the trimmed Grund, so Wert "b" with Grund "gut" stores "gut". If
                ' Grund was cleared above, the result is "".
                Case Else
                    Select Case Wert.Trim.ToUpper
                        Case "A", "B", "C"
                            Wert = Grund.Trim
                    End Select

                    ' Cuts the text to 255 characters before it is stored in Wert_String.
                    If Wert.ToString.Length > 255 Then Wert = Wert.ToString.Substring(0, 255)

                    ' In this branch Grund is never added to the remark; it only appears when it
                    ' replaces a grade letter.
                    .Item("Wert_String") = NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceSZ(Wert.ToString)
            End Select

            ' The built-up remark, including any "Wert:"/"Grund:" notes, is written to the column
            ' named Wert.
            .Item("Wert") = NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceSZ(Bemerkung)

        End With

        ' The row stays detached until this point, so an exception in any earlier step adds
        ' nothing to the table.
        Me._DataTable_tblFFHLRTBewertung.Rows.Add(DT_Row)
    End Sub


End Class
