Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils.Menu
Imports NORNERIO.Standard.Controls.DevEx
Imports System.Text
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.LogDialog.DevEx
Imports NORNERIO.Standard.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses

Namespace DevEx
    Partial Class FFHLRT_Bewertungen
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

        Private Sub DataGrid_Bewertungen_ZelleBearbeitet(ByVal e As ZelleBearbeitetEventArgs) Handles DataGrid_Bewertungen.ZelleBearbeitet
            Dim oStrings() As String
            Dim oTemp As String
            Dim oBuilder As New StringBuilder
            Dim oDataTyp As clsEnums.eFFHDataType

            Select Case e.Spaltenname
                Case "Wert_Grid"
                    oDataTyp = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(e.Zeilennummer, "ID_DataType"), 0)
                    Select Case oDataTyp
                        Case clsEnums.eFFHDataType.Kategorie, clsEnums.eFFHDataType.Ganzzahl
                            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid")) AndAlso Not DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim = "" Then
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_DB")
                            ElseIf DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim = "" Then
                                If CDbl(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Grenze_A")) > 0 OrElse CDbl(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Grenze_C")) > 0 Then
                                    DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = 0
                                End If
                            Else
                                If Not clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Einheit"), "").ToString.Trim = "" Then
                                    DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = CStr(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid")) & " " & clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Einheit"), "").ToString.Trim
                                End If
                            End If

                        Case clsEnums.eFFHDataType.BioKlimaRegion, clsEnums.eFFHDataType.BiogeoRegion, clsEnums.eFFHDataType.Bodentyp, clsEnums.eFFHDataType.Hoehenstufe,
                             clsEnums.eFFHDataType.Hauptauspraegung, clsEnums.eFFHDataType.PflanzenGesellschaft, clsEnums.eFFHDataType.Reproduktion, clsEnums.eFFHDataType.Entwicklungsform,
                             clsEnums.eFFHDataType.KategorieUser, clsEnums.eFFHDataType.StringUser
                            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid")) AndAlso Not DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim = "" Then
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                            ElseIf Not DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim = "" Then
                                If Not clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Einheit"), "").ToString.Trim = "" Then
                                    DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = CStr(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid")) & " " & clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Einheit"), "").ToString.Trim
                                End If
                            End If

                        Case clsEnums.eFFHDataType.Prozent
                            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid")) AndAlso Not DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim = "" Then
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_DB")
                            ElseIf DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim = "" Then
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = 0
                            Else
                                If CDbl(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid")) > 100 Then
                                    DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                                ElseIf CDbl(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid")) < 0 Then
                                    DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                                Else
                                    DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = CStr(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid")) & " %"
                                End If
                            End If

                        Case clsEnums.eFFHDataType.KategorieProzent, clsEnums.eFFHDataType.IntervallProzent, clsEnums.eFFHDataType.Uebereinstimmung, clsEnums.eFFHDataType.LrtXXXA,
                             clsEnums.eFFHDataType.IntervallUser
                            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid")) AndAlso Not DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim = "" Then
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                            ElseIf Not DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim = "" Then
                                If CDbl(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid")) > 100 Then
                                    DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                                ElseIf CDbl(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid")) < 0 Then
                                    DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_DB")
                                Else
                                    DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = CStr(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid")) & " %"
                                End If
                            End If

                        Case clsEnums.eFFHDataType.LrtXXXD, clsEnums.eFFHDataType.KartierDaten, clsEnums.eFFHDataType.Vorkommen, clsEnums.eFFHDataType.Haeufigkeit,
                             clsEnums.eFFHDataType.LrtXXXE, clsEnums.eFFHDataType.Bewertung
                            oTemp = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Einheit")?.ToString.Trim.ToLower
                            If oTemp = "Datum".ToLower Then
                                oStrings = DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid").ToString.Trim.Split(CChar(","))
                                For Each oString In oStrings
                                    If IsDate(oString.Trim) Then
                                        If Not CDate(oString.Trim) > Now.Date Then
                                            If oBuilder.Length > 0 Then
                                                oBuilder.Append(", ")
                                            End If
                                            oBuilder.Append(oString.Trim)
                                        End If
                                    End If
                                Next
                                DataGrid_Bewertungen.Wert(e.Zeilennummer, "Wert_Grid") = oBuilder.ToString
                            End If
                    End Select

                    RefreshRowStyle(False)
                    RefreshStatusBar()


                Case "Bewertung_Text"
                    Select Case CStr(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Text"))
                        Case "A"
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = 1
                        Case "B"
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = 2
                        Case "C"
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = 3
                        Case Else
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Grid") = 0
                    End Select
                    RefreshRowStyle(False)
                    RefreshStatusBar()

                Case "Bewertung_Gutachterlich_Text"
                    Select Case CStr(clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Text"), ""))
                        Case "A"
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 1
                        Case "B"
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 2
                        Case "C"
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 3
                        Case Else
                            DataGrid_Bewertungen.Wert(e.Zeilennummer, "Bewertung_Gutachterlich_Grid") = 0
                    End Select
                    RefreshRowStyle(False)
                    RefreshStatusBar()

            End Select

            RefreshGesamtbewertungen()

        End Sub

        Private Sub RefreshGesamtbewertungen()
            Dim oAggregation As clsFFHLRTAggregation
            Dim oIDKBSLRT As Integer
            Dim oIDKBSLRTGruppen As Integer
            Dim oIDType As Integer
            Dim oIDMapping As Integer
            Dim oBewertung As Integer
            Dim oGutachterlich As Integer
            Dim oRequiredIDs As String
            oRequiredIDs = ""
            oAggregation = New clsFFHLRTAggregation
            For I As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
                oIDType = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(I, "ID_DataType"), 0)
                oIDKBSLRT = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(I, "ID_KBSLRT"), 0)
                oIDKBSLRTGruppen = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(I, "ID_KBSLRTGruppe"), 0)
                oIDMapping = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(I, "ID_Mapping"), 0)
                oBewertung = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(I, "Bewertung_Grid"), 0)
                oGutachterlich = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(I, "Bewertung_Gutachterlich_Grid"), 0)
                oRequiredIDs = clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(I, "IDs_Required"), "")

                If oIDMapping = 0 Then Continue For

                If oRequiredIDs.Trim = "" Then oRequiredIDs = oIDKBSLRT.ToString.Trim

                Select Case oIDType
                    Case clsEnums.eFFHDataType.KartierDaten, clsEnums.eFFHDataType.Vorkommen, clsEnums.eFFHDataType.Haeufigkeit, clsEnums.eFFHDataType.BioKlimaRegion,
                         clsEnums.eFFHDataType.BiogeoRegion, clsEnums.eFFHDataType.Bodentyp, clsEnums.eFFHDataType.Hoehenstufe, clsEnums.eFFHDataType.Hauptauspraegung,
                         clsEnums.eFFHDataType.PflanzenGesellschaft, clsEnums.eFFHDataType.KategorieProzent, clsEnums.eFFHDataType.IntervallProzent, clsEnums.eFFHDataType.Uebereinstimmung

                    Case Else
                        Select Case oIDKBSLRT
                            Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.ArtenInventar),
                                    _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen),
                                    _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Beeintraechtigungen),
                                    _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamt)

                            Case Else
                                oAggregation.AddBewertung(oRequiredIDs, oIDKBSLRTGruppen, oIDType, oBewertung, oGutachterlich)
                        End Select

                End Select
            Next

            For I As Integer = 0 To DataGrid_Gesamtbewertung.AnzahlZeilen - 1
                oIDKBSLRT = clsGlobalFunctions.NZ(DataGrid_Gesamtbewertung.Wert(I, "ID_KBSLRT"), 0)
                Select Case oIDKBSLRT
                    Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.ArtenInventar)
                        DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Grid") = oAggregation.BewertungArteninventar
                        oAggregation.Gutachterlich_Art = clsGlobalFunctions.NZ(DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Gutachterlich_Grid"), 0)
                    Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamtbewertung_Habitatstrukturen)
                        DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Grid") = oAggregation.BewertungHabitat
                        oAggregation.Gutachterlich_Hab = clsGlobalFunctions.NZ(DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Gutachterlich_Grid"), 0)
                    Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Beeintraechtigungen)
                        DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Grid") = oAggregation.BewertungBeeintraechtigung
                        oAggregation.Gutachterlich_Beein = clsGlobalFunctions.NZ(DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Gutachterlich_Grid"), 0)
                    Case Else
                        Continue For
                End Select

                Select Case CInt(DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Grid"))
                    Case 1
                        DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Text") = "A"
                    Case 2
                        DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Text") = "B"
                    Case 3
                        DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Text") = "C"
                    Case Else
                        DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Text") = "---"
                End Select
            Next

            For I As Integer = 0 To DataGrid_Gesamtbewertung.AnzahlZeilen - 1
                oIDKBSLRT = clsGlobalFunctions.NZ(DataGrid_Gesamtbewertung.Wert(I, "ID_KBSLRT"), 0)
                Select Case oIDKBSLRT
                    Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Gesamt)
                        DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Grid") = oAggregation.BewertungGesamt
                    Case Else
                        Continue For
                End Select

                Select Case CInt(DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Grid"))
                    Case 1
                        DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Text") = "A"
                    Case 2
                        DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Text") = "B"
                    Case 3
                        DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Text") = "C"
                    Case Else
                        DataGrid_Gesamtbewertung.Wert(I, "Bewertung_Text") = "---"
                End Select
            Next

            RefreshRowStyle(True)
            RefreshStatusBar()
        End Sub

        Private Sub DataGrid_Bewertungen_SelectionChanged() Handles DataGrid_Bewertungen.SelectionChanged
            Dim oRow As Integer = -1

            If DataGrid_Bewertungen.AnzahlAusgewaehlt > 0 Then oRow = DataGrid_Bewertungen.AusgewaehlterZeilenindex(0)

            If oRow < 0 Then
                Application.NetObjects.Functions.RefreshFFHInfoData(Me.InfoBar, Nothing)
            Else
                Application.NetObjects.Functions.RefreshFFHInfoData(Me.InfoBar, DataGrid_Bewertungen.Zeile(oRow).Row)
            End If

        End Sub

#Region "Membervariablen"

        Private _HoeheLaeuft As Boolean = False
        Private _HoeheNachgereicht As Boolean = False
        Private _HoeheVersuche As Integer = 0

        Private _App As IApplication = Nothing

        Private _FFHKBSLRTItems As List(Of IItemFFHKBSLRT) = Nothing

        Private _Ort_UG As IItemOrtLRT_UG = Nothing
        Private _Ort_TF As IItemOrtLRT_Teilflaeche_V2 = Nothing

        Private _MenuHelferMap As New clsContextMenu
        Private _MenuHelferEdit As New clsContextMenu
        Private _Ortsfehler As String = ""
        Private _MenuHelferList As New clsContextMenu
        Private _ContextMenu_List As DXPopupMenu = Nothing
        Private _MenuHelferList_Gesamtbewertung As New clsContextMenu
        Private _ContextMenu_List_Gesamtbewertung As DXPopupMenu = Nothing

        Private _IsInit As Boolean = False
        Private _IsLoadingGrid As Boolean = False
        Private _IsWriteProtected As Boolean = False

        Private _GUID_Ort As String = ""
        Private _GUID_Ort_UG As String = ""
        Private _GUID_Ort_TF As String = ""
        Private _GUID_Ort_Grid As String = ""
        Private _GUID_Beobachter As String = ""
        Private _ID_LRT As Integer = 0
        Private _Jahr As Integer = 0
        Private _Map_Resized As Boolean = False

        Private _IDs_LRTArten As New Dictionary(Of Integer, List(Of Integer))
        Private _Last_DataKey As String = ""

        Private cmdHasErrorsBewertungen As SimpleButton = Nothing
        Private cmdReload As SplitButtonTop = Nothing
        Private cmdSave As SimpleButton = Nothing
        Private cmdCopy As SplitButtonTop = Nothing
        Private cmdOtherData As SplitButtonTop = Nothing
        Private cmdEmptyData As SplitButtonTop = Nothing
        Private cmdZusatzinfos As SplitButtonTop = Nothing
        Private cmdGesamtbewertungen As SplitButtonTop = Nothing
        Private cmdParameterInfos As SplitButtonTop = Nothing
        Private cmdAggregationBundesland As SplitButtonTop = Nothing
        Private cmdHasErrorsOrt As SimpleButton = Nothing
        Private cmdShowMap As SimpleButton = Nothing
        Private cmdEdit As SimpleButton = Nothing
        Private cmdShowPDF As SimpleButton = Nothing
        Private _BewertungenTitel As String = ""
        Private _BewertungenStand As String = ""

        Private _SetztKnopfSelbst As Boolean = False

#End Region

        Public Sub New()

            ' This call is required by the designer.
            InitializeComponent()
            CreateHeaderButtons()

        End Sub

        Private Sub DataGrid_Bewertungen_ContextMenuOeffnet(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles DataGrid_Bewertungen.ContextMenuOeffnet
            _MenuHelferList.Eintrag(cCMenu_List_Edit_Gutachterlich_Begruendung).Enabled = (DataGrid_Bewertungen.AnzahlAusgewaehlt = 1)
            _MenuHelferList.Eintrag(cCMenu_List_Edit_Bemerkung).Enabled = (DataGrid_Bewertungen.AnzahlAusgewaehlt = 1)
            _MenuHelferList.Eintrag(cCMenu_List_Delete_Bewertung).Enabled = (DataGrid_Bewertungen.AnzahlAusgewaehlt = 1)
            _MenuHelferList.Eintrag(cCMenu_List_Show_ParameterInfos).Enabled = (DataGrid_Bewertungen.AnzahlAusgewaehlt = 1)
            _MenuHelferList.Eintrag(cCMenu_List_Show_Logs).Enabled = False
            _MenuHelferList.Eintrag(cCMenu_List_Edit_Arten).Enabled = False
            _MenuHelferList.Eintrag(cCMenu_List_Edit_Group).Enabled = False


            If DataGrid_Bewertungen.AnzahlAusgewaehlt = 1 Then
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DataGrid_Bewertungen.AusgewaehlterWert(0, "Anzahl_Logs")) Then
                    If CInt(DataGrid_Bewertungen.AusgewaehlterWert(0, "Anzahl_Logs")) > 0 Then _MenuHelferList.Eintrag(cCMenu_List_Show_Logs).Enabled = True
                End If
                If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(DataGrid_Bewertungen.AusgewaehlterWert(0, "ID_LRTArtenliste")) Then
                    If CInt(DataGrid_Bewertungen.AusgewaehlterWert(0, "ID_LRTArtenliste")) > 0 Then
                        _MenuHelferList.Eintrag(cCMenu_List_Edit_Arten).Enabled = True
                        _MenuHelferList.Eintrag(cCMenu_List_Edit_Group).Enabled = True
                    End If
                End If
            End If
        End Sub

        Private Sub DataGrid_Gesamtbewertung_ContextMenuOeffnet(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles DataGrid_Gesamtbewertung.ContextMenuOeffnet
            _MenuHelferList_Gesamtbewertung.Eintrag(cCMenu_List_Gesamtbewertung_Edit_Gutachterlich_Begruendung).Enabled = (DataGrid_Gesamtbewertung.AnzahlAusgewaehlt = 1)
        End Sub

        Public Function KartenMenue() As DXPopupMenu
            If _ContextMenu_Map Is Nothing Then Return Nothing
            OrtsmenuesFreigeben()
            Return _ContextMenu_Map
        End Function

    End Class
End Namespace
