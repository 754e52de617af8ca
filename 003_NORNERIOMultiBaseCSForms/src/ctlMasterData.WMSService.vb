' Backs the master-data control's column search list and the commands for the web map services
' listed in its grid. RemoveColumn edits a pipe-separated column list kept in the registry per
' data type and reloads the grid. The WMS routines build a key from each selected row's base URL,
' layer and layer type, and look it up in the service collection from Application.NetObjects. The
' matching service then supplies its capabilities text, a test image, scale-hint defaults or new
' credentials. After any stored setting or credential changes, the grid is reloaded or refreshed
' so the rows reflect it.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Controls

Imports System.Linq

Imports DevExpress.Utils
Imports DevExpress.Data

Imports NORNERIO.Standard.GIS
Imports Syncfusion.Grouping
Imports System.Drawing.Design
Imports DevExpress.XtraEditors.Controls
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports DevExpress.XtraEditors
Imports System.Text

Partial Public Class ctlMasterData
    Inherits System.Windows.Forms.UserControl


#Region "Suche in den Spalten des Control-Elementes"
    ''' <summary>
    ''' Entfernt eine Suchspalte aus dem Control
    ''' </summary>
    ''' <param name="ColumnName">Name der zu entfernenden Suchspalte</param>
    ''' <returns>True | False</returns>
    Public Function RemoveColumn(ByVal ColumnName As String) As Boolean
        Dim tmpFields As String
        Dim Fields() As String
        Dim RecordFound As Boolean = False
        Dim TempFields As System.Text.StringBuilder

        TempFields = New System.Text.StringBuilder
        ' The standard fields, trimmed, upper-cased and pipe-joined, form the default list
        ' returned when no column list is stored yet for this data type.
        For Each tmpCommand As String In Me.Data.StdFields
            If TempFields.ToString = "" Then
                TempFields.Append(tmpCommand.ToString.Trim.ToUpper)
            Else
                TempFields.Append("|" & tmpCommand.ToString.Trim.ToUpper)
            End If
        Next


        ' The setting name carries the data type, so each master-data type keeps its own column
        ' list.
        tmpFields = Me._App.NetObjects.Registry.Get34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Columns_" & Me.Data.Type.ToString, TempFields.ToString)
        ' The stored list is upper-cased so the case-insensitive match below lines up with the
        ' upper-cased names written back.
        tmpFields = tmpFields.ToUpper
        ' The builder is reused to collect the remaining columns after the default list has been
        ' passed to the registry call.
        TempFields.Clear()


        ' Example: a stored "NAME|ORT||PLZ" with ColumnName "ort" yields "NAME|PLZ". The empty
        ' entry is dropped, and every entry equal to the name is removed, duplicates included.
        Fields = tmpFields.Split("|")
        For Each tmpCommand As String In Fields
            If tmpCommand.Trim = "" Then GoTo Weiter
            If tmpCommand.Trim.ToUpper = ColumnName.Trim.ToUpper Then
                RecordFound = True
            Else
                If TempFields.ToString = "" Then
                    TempFields.Append(tmpCommand.ToString.Trim.ToUpper)
                Else
                    TempFields.Append("|" & tmpCommand.ToString.Trim.ToUpper)
                End If
            End If
Weiter:
        Next

        ' The list is written back and the grid reloaded only when the name was present, so
        ' removing an unknown column changes nothing.
        If RecordFound Then
            Me._App.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Columns_" & Me.Data.Type.ToString, TempFields.ToString.ToUpper)

            Me.FillGrid(False)

        End If

        ' True is returned whether or not the column was found.
        Return True

    End Function

#End Region

#Region "Benutzerbestimmte Funktionen"

    Private Sub GetWMSServiceCapabilities()
        Dim tmpURL As String
        Dim tmpLayer As String
        Dim tmpID_LayerType As Integer = 0
        Dim tmpKey As String = ""
        Dim RecordFound As Boolean = False

        ' Only WMS rows are handled here; the WMTS branch does nothing.
        Select Case Me.Type
            Case eMasterData.WMS
                Dim tmpXML As String
                Dim tmpFrm As NORNERIO.Standard.GIS.frmShowWMSServiceCapabilities
                Dim tmpWMS As NORNERIO.Standard.GIS.clsWMSServices

                tmpWMS = Me.Application.NetObjects.GetWMSServices

                ' Selected rows are walked from the last index down. The outer loop stops after
                ' the first row that finds a service, so at most one capabilities dialog opens per
                ' call.
                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    tmpURL = CStr(Me.GridGroupingEx.Table.SelectedRecords(i).Record(Me.GridGroupingEx.Column_DataBaseFieldName("BasisURL"))).ToString
                    tmpLayer = CStr(Me.GridGroupingEx.Table.SelectedRecords(i).Record(Me.GridGroupingEx.Column_DataBaseFieldName("Layer"))).ToString
                    tmpID_LayerType = CStr(Me.GridGroupingEx.Table.SelectedRecords(i).Record(Me.GridGroupingEx.Column_DataBaseFieldName("ID_LayerType"))).ToString
                    ' Example: base URL " abc ", layer "roads" and layer type 2 give the key
                    ' "ABC|ROADS|2". A service matches only if its Key plus "|" and its numeric
                    ' LayerType equals this exactly.
                    tmpKey = tmpURL.Trim.ToUpper & "|" & tmpLayer.Trim.ToUpper & "|" & tmpID_LayerType

                    For w As Integer = 0 To tmpWMS.Count - 1
                        ' Services whose Bundesland converts to a negative number are skipped and
                        ' never matched.
                        If CInt(tmpWMS(w).Bundesland) < 0 Then GoTo notValid_WMS

                        If tmpWMS(w).Key & "|" & CInt(tmpWMS(w).LayerType) = tmpKey Then
                            tmpXML = tmpWMS(w).Capabilities

                            tmpFrm = New frmShowWMSServiceCapabilities
                            tmpFrm.KryptonHeader.Values.Heading = "WMS-Dienst Inhalt (GetCapabilities)"
                            tmpFrm.Text = Me.Application.Version.AppTitle

                            ' The capabilities text goes into the embedded browser as document
                            ' text, not as a navigation target.
                            tmpFrm.WebBrowser.DocumentText = tmpXML
                            RecordFound = True
                            tmpFrm.ShowDialog(Me)
                            ' The form is disposed right after its modal dialog closes, so each
                            ' match builds a fresh form.
                            tmpFrm.Dispose()
                            Exit For
                        End If
notValid_WMS:
                    Next
                    If RecordFound Then Exit For
                Next
            Case eMasterData.WMTS

        End Select

    End Sub

    Private Sub CheckWMSService()
        Dim tmpURL As String
        Dim tmpLayer As String
        Dim tmpID_LayerType As Integer = 0
        Dim tmpKey As String = ""
        Dim tmpFrm As NORNERIO.Standard.GIS.frmShowWMSServiceImage
        Dim tmpImage As System.Drawing.Image
        Dim tmpString As New System.Text.StringBuilder
        Dim RecordFound As Boolean = False

        Select Case Me.Type
            Case eMasterData.WMS
                Dim tmpWMS As NORNERIO.Standard.GIS.clsWMSServices

                tmpWMS = Me.Application.NetObjects.GetWMSServices
                ' Same reverse walk and row-to-service key matching as GetWMSServiceCapabilities:
                ' only the first matching row found shows a dialog.
                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    tmpURL = CStr(Me.GridGroupingEx.Table.SelectedRecords(i).Record(Me.GridGroupingEx.Column_DataBaseFieldName("BasisURL"))).ToString
                    tmpLayer = CStr(Me.GridGroupingEx.Table.SelectedRecords(i).Record(Me.GridGroupingEx.Column_DataBaseFieldName("Layer"))).ToString
                    tmpID_LayerType = CStr(Me.GridGroupingEx.Table.SelectedRecords(i).Record(Me.GridGroupingEx.Column_DataBaseFieldName("ID_LayerType"))).ToString
                    tmpKey = tmpURL.Trim.ToUpper & "|" & tmpLayer.Trim.ToUpper & "|" & tmpID_LayerType

                    For w As Integer = 0 To tmpWMS.Count - 1
                        If CInt(tmpWMS(w).Bundesland) < 0 Then GoTo notValid_WMS

                        If tmpWMS(w).Key & "|" & CInt(tmpWMS(w).LayerType) = tmpKey Then
                            ' The test image is read before checking ImageValid, but it is shown
                            ' only when ImageValid is true.
                            tmpImage = tmpWMS(w).ImageTest

                            tmpFrm = New frmShowWMSServiceImage
                            tmpFrm.Text = Me.Application.Version.AppTitle
                            tmpFrm.KryptonHeader.Values.Heading = "WMS-Dienst Testabfrage (GetMap)"
                            If tmpWMS(w).ImageValid Then
                                tmpFrm.picImage.Image = tmpImage
                                tmpFrm.picImage.Visible = True
                                tmpFrm.picImage.Refresh()
                                tmpFrm.txtError.Visible = False
                                tmpFrm.txtURL.Text = tmpWMS(w).LastURL
                            Else
                                tmpString.Append("Es konnte kein gültiges Bild vom Server geladen werden.".ToString & vbNewLine & vbNewLine)
                                tmpString.Append("Aufgerufene URL: " & vbNewLine & tmpWMS(w).LastURL & vbNewLine & vbNewLine)
                                tmpString.Append("Meldung des Webservers: " & vbNewLine & tmpWMS(w).ImageErrorText)
                                tmpFrm.picImage.Visible = False
                                tmpFrm.txtError.Text = tmpString.ToString

                                tmpFrm.txtError.Visible = True
                                tmpFrm.txtURL.Text = tmpWMS(w).LastURL
                            End If
                            ' RecordFound ends the outer row loop after this dialog, so tmpString
                            ' is filled at most once per call.
                            RecordFound = True
                            tmpFrm.ShowDialog(Me)
                            tmpFrm.Dispose()
                            Exit For
                        End If
notValid_WMS:
                    Next
                    If RecordFound Then Exit For
                Next

            Case eMasterData.WMTS

        End Select

    End Sub

    ''' <summary>
    ''' Stellt ein Formular zur Eingabe der WMSScaleHints in den Registry zur Verfügung
    ''' </summary>
    ''' <param name="SetMinValue">ScaleHint-Minimum festlegen (bei FALSE - für OH)</param>
    Sub SetScaleHint(ByVal SetMinValue As Boolean)
        Dim ff As NORNERIO.Standard.Components.Forms.frmInput
        Dim tmpURL As String
        Dim tmpLayer As String
        Dim tmpID_LayerType As Integer = 0
        Dim tmpKey As String = ""
        Dim tmpValue As String = ""

        ff = New NORNERIO.Standard.Components.Forms.frmInput
        Dim tmpGDI As NORNERIO.Standard.GIS.clsWMSServices = Me.Application.NetObjects.GetWMSServices

        ' Reads SelectedRecords(0) directly, so at least one row must be selected before calling.
        ' This first row seeds the value shown in the input form.
        tmpURL = Me.GridGroupingEx.Table.SelectedRecords(0).Record(Me.GridGroupingEx.Column_DataBaseFieldName("BasisURL")).ToString
        tmpLayer = Me.GridGroupingEx.Table.SelectedRecords(0).Record(Me.GridGroupingEx.Column_DataBaseFieldName("Layer")).ToString
        tmpID_LayerType = CInt(Me.GridGroupingEx.Table.SelectedRecords(0).Record(Me.GridGroupingEx.Column_DataBaseFieldName("ID_LayerType")).ToString)

        ' The registry key holds only URL and layer, without the layer type. Rows that share URL
        ' and layer but differ in layer type therefore share one scale hint.
        tmpKey = tmpURL.Trim.ToUpper & "|" & tmpLayer.Trim.ToUpper
        Dim tmpScaleHint As String = ""
        If SetMinValue Then
            ' The registry section is "WMS-ScaleHints" and the sub key is the lower-cased
            ' "url|layer". An empty default signals that nothing is stored yet.
            tmpScaleHint = Me.Application.NetObjects.Registry.Get34uFormSetting("WMS-ScaleHints", tmpKey.ToLower, "ScaleHintMin", "")
        Else
            tmpScaleHint = Me.Application.NetObjects.Registry.Get34uFormSetting("WMS-ScaleHints", tmpKey.ToLower, "ScaleHintMax", "")
        End If
        ' With no stored hint, the first matching service's own ScaleHint_Min or ScaleHint_Max
        ' becomes the prefilled value. The service is matched with the layer type re-appended to
        ' the key.
        If tmpScaleHint.Trim = "" Then
            For w As Integer = 0 To tmpGDI.Count - 1
                If CInt(tmpGDI(w).Bundesland) < 0 Then GoTo notValid_WMS
                If tmpGDI(w).Key & "|" & CInt(tmpGDI(w).LayerType) = tmpKey & "|" & tmpID_LayerType Then
                    If SetMinValue Then
                        tmpScaleHint = CStr(tmpGDI(w).ScaleHint_Min)
                    Else
                        tmpScaleHint = CStr(tmpGDI(w).ScaleHint_Max)
                    End If
                    Exit For
                End If
notValid_WMS:
            Next

        End If

        With ff
            .Title = "MultiBaseCS"
            If SetMinValue Then
                .HeaderText = "ScaleHint-Minimum festlegen"
            Else
                .HeaderText = "ScaleHint-Maximum festlegen"
            End If
            .IsHeaderVisible = True
            .Type = Eingabe.eType.Textbox
            ' Input is limited to digits, so the stored hint is a whole number or an empty string.
            .AllowedChars = "0123456789"
            .Value = tmpScaleHint
        End With

        ' Cancelling disposes the form and leaves the stored hints unchanged.
        If Not ff.ShowDialog(Me.ParentForm) = DialogResult.OK Then ff.Dispose() : Exit Sub
        tmpScaleHint = CStr(ff.Value)
        ff.Dispose()
        ' The entered value is written for every selected row, each under its own lower-cased
        ' URL|layer key. Duplicate keys are simply overwritten with the same value.
        For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
            tmpURL = Me.GridGroupingEx.Table.SelectedRecords(i).Record(Me.GridGroupingEx.Column_DataBaseFieldName("BasisURL")).ToString
            tmpLayer = Me.GridGroupingEx.Table.SelectedRecords(i).Record(Me.GridGroupingEx.Column_DataBaseFieldName("Layer")).ToString

            tmpKey = tmpURL.Trim.ToUpper & "|" & tmpLayer.Trim.ToUpper

            If SetMinValue Then
                Me.Application.NetObjects.Registry.Save34uFormSetting("WMS-ScaleHints", tmpKey.ToLower, "ScaleHintMin", tmpScaleHint)
            Else
                Me.Application.NetObjects.Registry.Save34uFormSetting("WMS-ScaleHints", tmpKey.ToLower, "ScaleHintMax", tmpScaleHint)
            End If

        Next
        ' The grid is refreshed after saving so the rows reflect the new hints.
        RefreshGrid(True, True)
    End Sub

    ''' <summary>
    ''' Stellt ein Formular zur Eingabe der WMS-Credentials in den Registry zur Verfühgung
    ''' </summary>
    Sub SetSelectedCredentials()
        Dim tmpURL As String
        Dim tmpLayer As String
        Dim tmpID_LayerType As Integer = 0
        Dim tmpKey As String = ""
        Dim tmpUsername As String
        Dim tmpKennwort As String
        ' Both branches ask once for user name and password through a login form that opens empty.
        ' They then apply the answer to every selected row, and a cancelled dialog changes
        ' nothing.
        Select Case Me.Type
            Case eMasterData.WMS
                Dim tmpGDI As NORNERIO.Standard.GIS.clsWMSServices

                tmpGDI = Me.Application.NetObjects.GetWMSServices

                Dim ff As New NORNERIO.Standard.Components.Forms.DevEx.frmLogin
                With ff
                    .Text = Me._App.Version.AppTitle
                    .HeaderText = "Zugangsdaten festlegen"
                    .CaptionText = "Bitte geben Sie Ihre Zugangsdaten für den Kartendienst an."
                    .Username = ""
                    .Kennwort = ""
                End With
                If Not ff.ShowDialog = DialogResult.OK Then ff.Dispose() : Exit Sub

                tmpUsername = ff.Username
                tmpKennwort = ff.Kennwort
                ff.Dispose()


                ' Unlike the dialog routines, this loop does not stop at the first match. Every
                ' selected row whose key matches a service gets the new credentials.
                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    tmpURL = CStr(Me.GridGroupingEx.Table.SelectedRecords(i).Record(Me.GridGroupingEx.Column_DataBaseFieldName("BasisURL"))).ToString
                    tmpLayer = CStr(Me.GridGroupingEx.Table.SelectedRecords(i).Record(Me.GridGroupingEx.Column_DataBaseFieldName("Layer"))).ToString
                    tmpID_LayerType = CStr(Me.GridGroupingEx.Table.SelectedRecords(i).Record(Me.GridGroupingEx.Column_DataBaseFieldName("ID_LayerType"))).ToString
                    tmpKey = tmpURL.Trim.ToUpper & "|" & tmpLayer.Trim.ToUpper & "|" & tmpID_LayerType

                    For w As Integer = 0 To tmpGDI.Count - 1
                        If CInt(tmpGDI(w).Bundesland) < 0 Then GoTo notValid_WMS

                        If tmpGDI(w).Key & "|" & CInt(tmpGDI(w).LayerType) = tmpKey Then
                            tmpGDI(w).Username = tmpUsername
                            ' The WMS password is passed through clsGlobalFunctions.Encrypt before
                            ' it is assigned to the service.
                            tmpGDI(w).Password = NORNERIO.Standard.Components.clsGlobalFunctions.Encrypt(tmpKennwort)
                            Exit For
                        End If
notValid_WMS:
                    Next
                Next

                ' The dataset is reset before FillGrid(True) so the grid is rebuilt after the
                ' service objects change.
                Me.Data.ResetDataset()
                Me.FillGrid(True)

            Case eMasterData.WMTS
                Dim tmpGUID As String
                Dim tmpGDI As NORNERIO.Standard.GIS.clsGMapMaps

                tmpGDI = Me.Application.NetObjects.GetWMTSProvider

                Dim ff As New NORNERIO.Standard.Components.Forms.DevEx.frmLogin
                With ff
                    .Text = Me._App.Version.AppTitle
                    .HeaderText = "Zugangsdaten festlegen"
                    .CaptionText = "Bitte geben Sie Ihre Zugangsdaten für den Kartendienst an."
                    .Username = ""
                    .Kennwort = ""
                End With
                If Not ff.ShowDialog = DialogResult.OK Then ff.Dispose() : Exit Sub

                tmpUsername = ff.Username
                tmpKennwort = ff.Kennwort
                ff.Dispose()

                Dim tmpMapProvider As GMap.NET.MapProviders.GMapProvider

                For i As Integer = Me.GridGroupingEx.Table.SelectedRecords.Count - 1 To 0 Step -1
                    ' WMTS rows are matched by their GUID_WMTS value through GetMapProvider
                    ' instead of by URL and layer.
                    tmpGUID = CStr(Me.GridGroupingEx.Table.SelectedRecords(i).Record(Me.GridGroupingEx.Column_DataBaseFieldName("GUID_WMTS"))).ToString
                    tmpMapProvider = tmpGDI.GetMapProvider(tmpGUID)
                    If tmpMapProvider IsNot Nothing Then
                        ' Only providers of type WMTSProvider take the credentials. Null results
                        ' and other provider types are passed over without error.
                        If TypeOf tmpMapProvider Is GMap.Net.MapProviders.WMTSProvider Then
                            CType(tmpMapProvider, GMap.Net.MapProviders.WMTSProvider).UsernameIntern = tmpUsername
                            ' For WMTS the password is assigned as entered, with no Encrypt step
                            ' as in the WMS branch.
                            CType(tmpMapProvider, GMap.Net.MapProviders.WMTSProvider).PasswordIntern = tmpKennwort
                        End If
                    End If

                Next

                ' As in the WMS branch, the dataset is reset and the grid refilled after the
                ' providers are updated.
                Me.Data.ResetDataset()
                Me.FillGrid(True)

        End Select

    End Sub

#End Region

End Class
