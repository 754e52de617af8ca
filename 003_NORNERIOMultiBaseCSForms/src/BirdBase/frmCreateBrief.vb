' Builds the form for creating, previewing and reprinting letters for one bird record, which is
' identified by GUID_Daten inside the observation set in Beobachtungen. A button strip switches
' between three modes. The first mode lists the pending letters as a checked list. The second
' lists letters that were already printed. The third lists letter types for a free letter to an
' addressee chosen in a drop-down. FillData rebuilds the list for the current mode, and each
' selection change runs RefreshAdressatList and RefreshButtons to update the addressee box, the
' option check boxes and the status text. PrintDocuments turns the chosen letters into PDFs
' through UpdateBrief and CreatePDFDocument and passes them to frmShowBrief. Options for each
' pending letter are kept in memory in _BriefeConfig, and the four global option defaults are
' stored in the registry.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports System.ComponentModel
Imports System.Text


Namespace BirdBase
Public Class frmCreateBrief
    ''' <summary>
    ''' Registry section name used for the saved window state and for the four option defaults
    ''' "InsertLebensgeschichte", "UseBrief", "InsertEuringCode" and "InsertPointLinks".
    ''' </summary>
    Private Const cRegistryName As String = "Forms.BirdBase.frmCreateBrief"

    ''' <summary>
    ''' Application context, set through the Application property. Each lazily created helper below
    ''' is built from it, so it must be set before any of them is first read.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Single cached instances that the properties below create on first use and reuse for the life
    ''' of the form.
    ''' </summary>
    Private _BriefEditor As clsBriefEditor = Nothing
    Private _Brief As clsBrief = Nothing
    Private _Func As clsBirdBaseFunctionsUpdateZusatzData = Nothing
    Private _Functions As clsBirdBaseFunctions = Nothing
    ''' <summary>
    ''' Raw record GUID as it was assigned. Read it through the GUID_Daten property, which returns
    ''' the standard GUID format.
    ''' </summary>
    Private _GUID_Daten As String = ""
    Private _Beobachtungen As clsBirdBaseBeobachtungen = Nothing
    Private _Briefe As clsBriefe = Nothing
    ''' <summary>
    ''' Current mode of the form. It starts as Druckpflicht to match the button that InitForm checks
    ''' first, and ButtonLeiste_ButtonItemClick changes it.
    ''' </summary>
    Private _Type As eType = eType.Druckpflicht
    Private _Converter As Interfaces.clsConverter_BirdBase = Nothing
    ''' <summary>
    ''' Options for each pending letter, keyed by the letter GUID in standard format. FillData adds
    ''' an entry the first time a letter is listed and never removes entries, so edits to a letter
    ''' survive later reloads of the list while the form stays open.
    ''' </summary>
    Private _BriefeConfig As New Dictionary(Of String, udtBriefConfig)
    ''' <summary>
    ''' GUID of the letter currently selected in the pending list. StoreConfigData uses it to write
    ''' the check box state back into _BriefeConfig before the selection moves on.
    ''' </summary>
    Private _GUID_Brief_Selected As String = ""
    ''' <summary>
    ''' Set while code fills the check boxes, so that the CheckedChanged handler does not write
    ''' those values to the registry as user defaults.
    ''' </summary>
    Private _LoadData As Boolean = False


    ''' <summary>
    ''' The numeric values also serve as the Tag of the button strip items and are read back with
    ''' CInt(Tag).
    ''' </summary>
    Private Enum eType
        Druckpflicht = 1
        Gedruckt = 2
        Alle = 3

    End Enum


    ''' <summary>
    ''' Folder and file-number information that UpdateBrief derives from the record's Aktenzeichen
    ''' and that frmShowBrief receives with each document.
    ''' </summary>
    Private Structure udtBriefUpdate
        Public FolderPraefix As String
        Public FolderJahr As String
        Public Aktenzeichen As String

    End Structure

    ''' <summary>
    ''' Options for one letter. The Add flags and Hinweise feed BriefEditor in CreatePDFDocument.
    ''' The two Enabled flags only control whether the matching check box can be edited for that
    ''' letter.
    ''' </summary>
    Private Structure udtBriefConfig
        Public UseAlternativAdress As Boolean
        Public UseAlternativAdressEnabled As Boolean
        Public AddEuringCode As Boolean
        Public AddEuringCodeEnabled As Boolean
        Public AddGoogleMapsLinks As Boolean
        Public AddLebensgeschichte As Boolean
        Public AddKorrektur As Boolean
        Public AddErinnerung As Boolean
        Public AddLoeschung As Boolean
        Public Hinweise As String

    End Structure


    ''' <summary>
    ''' Created on first use. GetAdressat uses it to resolve the addressee GUID of a free letter.
    ''' </summary>
    Private ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            If _Functions Is Nothing Then
                _Functions = New clsBirdBaseFunctions(_App)
            End If

            Return _Functions
        End Get
    End Property


    ''' <summary>
    ''' Created on first use. PrintDocuments uses it to update the print status of the ring number
    ''' after the preview dialog closes.
    ''' </summary>
    Private ReadOnly Property UpdateZusatzData As clsBirdBaseFunctionsUpdateZusatzData
        Get
            If _Func Is Nothing Then
                _Func = New clsBirdBaseFunctionsUpdateZusatzData(_App)
            End If

            Return _Func
        End Get
    End Property


    ''' <summary>
    ''' Created on first use with only the application set. CreatePDFDocument uses it to render
    ''' observations as EURING 2000+ lines.
    ''' </summary>
    Private ReadOnly Property Converter As Interfaces.clsConverter_BirdBase
        Get
            If _Converter Is Nothing Then
                _Converter = New Interfaces.clsConverter_BirdBase(_App, Nothing, Nothing, Nothing)
            End If

            Return _Converter
        End Get
    End Property


    ''' <summary>
    ''' Keeps one clsBrief and reloads it only when a different letter GUID is asked for, so
    ''' repeated calls for the same selection do not reload it. An empty GUID returns Nothing and
    ''' leaves the cache unchanged.
    ''' </summary>
    Private ReadOnly Property Brief(ByVal GUID_Brief As String) As clsBrief
        Get
            If clsGlobalFunctions.GUID_Empty(GUID_Brief) Then
                Return Nothing
            Else
                If _Brief Is Nothing Then
                    _Brief = New clsBrief(_App, GUID_Brief)
                Else
                    If Not clsGlobalFunctions.GUID_Equal(_Brief.GUID_Brief, GUID_Brief) Then
                        _Brief = New clsBrief(_App, GUID_Brief)
                    End If
                End If

                Return _Brief
            End If
        End Get
    End Property


    ''' <summary>
    ''' Copies the current GUID_Daten into the cached collection on every access, so Druckpflicht
    ''' and Gedruckt always belong to the record shown now, even after GUID_Daten has changed.
    ''' </summary>
    Private ReadOnly Property Briefe As clsBriefe
        Get
            If _Briefe Is Nothing Then
                _Briefe = New clsBriefe(_App)
            End If

            _Briefe.GUID_Daten = GUID_Daten

            Return _Briefe
        End Get
    End Property


    ''' <summary>
    ''' Assigning a value rebuilds the lists at once. FillData does nothing further until GUID_Daten
    ''' is also set, so the two can be assigned in either order.
    ''' </summary>
    Public Property Beobachtungen As clsBirdBaseBeobachtungen
        Get
            Return _Beobachtungen
        End Get
        Set(value As clsBirdBaseBeobachtungen)
            _Beobachtungen = value
            FillData()
        End Set
    End Property


    ''' <summary>
    ''' Assigning a value runs InitForm. The constructor does this, so controls, icons and registry
    ''' defaults are set up before any data is assigned.
    ''' </summary>
    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(value As clsApplication)
            _App = value
            InitForm()
        End Set
    End Property


    ''' <summary>
    ''' Returns Nothing while no application is set. Otherwise one editor is created and reused, so
    ''' the settings written in CreatePDFDocument stay in place for the UpdateContent calls in
    ''' PrintDocuments that follow.
    ''' </summary>
    Private ReadOnly Property BriefEditor As clsBriefEditor
        Get
            If _App Is Nothing Then
                Return Nothing
            Else
                If _BriefEditor Is Nothing Then
                    _BriefEditor = New clsBriefEditor(_App)
                End If

                Return _BriefEditor
            End If

        End Get
    End Property


    ''' <summary>
    ''' The getter returns the standard GUID format, so comparisons and registry or database use see
    ''' one spelling. Setting a value triggers FillData in the same way as setting Beobachtungen.
    ''' </summary>
    Public Property GUID_Daten As String
        Get
            Return clsGlobalFunctions.FormatGUID_Std(_GUID_Daten)
        End Get
        Set(value As String)
            _GUID_Daten = value
            FillData()
        End Set
    End Property


    ''' <summary>
    ''' Assigning through the property instead of the field is what runs InitForm once the designer
    ''' controls exist.
    ''' </summary>
    Sub New(ByVal Application As clsApplication)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Application = Application

    End Sub


    ''' <summary>
    ''' Runs only once an application is present, because each step reads resources or registry
    ''' settings through _App.
    ''' </summary>
    Private Sub InitForm()
        If _App Is Nothing Then Exit Sub

        With _App.NetObjects.Controls
            ' Restores the saved size and position. When nothing is stored it falls back to 900 by
            ' 600, centred, in the normal window state.
            .RestoreFormStatus(Me, _App.Version.AppTitle, cRegistryName, 900, 600, -1, -1, FormStartPosition.CenterScreen, FormWindowState.Normal)
        End With

        cmdPrint.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons64.printer)

        ' Each item carries its eType value as its Tag, which ButtonLeiste_ButtonItemClick turns
        ' back into _Type.
        With ButtonLeiste
            .AddItem("Druckpflichte Briefe", "Druckpflichte Briefe", eType.Druckpflicht)
            .AddItem("Gedruckte Briefe", "Gedruckte Briefe", eType.Gedruckt)
            .AddItem("Freier Briefdruck", "Freier Briefdruck", eType.Alle)
            .BackColor = Color.FromArgb(222, 236, 255)

            ' Checks the pending-letters item so that the strip matches the initial value of
            ' _Type.
            .ItemChecked("Druckpflichte Briefe") = True
        End With

        ' Guards the four assignments below, so that loading the stored defaults is not written
        ' straight back to the registry by the CheckedChanged handler.
        _LoadData = True

        chkInsertLebensgeschichte.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertLebensgeschichte", "0"))
        chkUseBrief.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseBrief", "0"))
        chkInsertEuringCode.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertEuringCode", "0"))
        chkInsertPointLinks.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertPointLinks", "0"))

        _LoadData = False

        ' Both lists fill the same area. RefreshDesign and FillData show only the one that belongs
        ' to the current mode.
        lstBriefe.Dock = DockStyle.Fill
        lstBriefeChecked.Dock = DockStyle.Fill
    End Sub


    ''' <summary>
    ''' Items without a Tag are ignored. Otherwise the mode changes and the list is rebuilt for it.
    ''' </summary>
    Private Sub ButtonLeiste_ButtonItemClick(Text As String, Tag As Object) Handles ButtonLeiste.ButtonItemClick
        If Tag Is Nothing Then Exit Sub

        _Type = CInt(Tag)
        FillData()
    End Sub


    ''' <summary>
    ''' Rebuilds the visible list for _Type and then refreshes the addressee box and the options.
    ''' GUID_Brief_Selected restores the selection in the pending and printed lists, and
    ''' ID_Brieftyp_Selected does the same in the free list. When no match is found, the first item
    ''' is selected. The method returns early, after only adjusting the design, while no observation
    ''' set or record GUID is present.
    ''' </summary>
    Private Sub FillData(Optional ByVal GUID_Brief_Selected As String = "", Optional ByVal ID_Brieftyp_Selected As Integer = 0)
        Dim oItem As ComponentFactory.Krypton.Toolkit.KryptonListItem = Nothing
        Dim oItem_Selected As ComponentFactory.Krypton.Toolkit.KryptonListItem = Nothing
        Dim ds As DataSet
        Dim oBrief As clsBrief = Nothing
        Dim oBeobachter As clsBeobachter = Nothing
        Dim beobachter As String = ""



        ' When the observation set reports stale data it is reset and reloaded before any of its
        ' values are read for the heading or the letters.
        If _Beobachtungen IsNot Nothing AndAlso Not Beobachtungen.Flag_DataValid Then
            Beobachtungen.ResetAll(True, "", False, False)
        End If

        ' Runs before the early exits, so the controls match the mode even when there is nothing
        ' to list.
        RefreshDesign()

        If _Beobachtungen Is Nothing Then Exit Sub

        If clsGlobalFunctions.GUID_Empty(GUID_Daten) Then Exit Sub

        ' The record is either the ringing itself or one of its recoveries, and the heading shows
        ' the file number of whichever it is.
        If clsGlobalFunctions.GUID_Equal(GUID_Daten, _Beobachtungen.Beringung_GUID_Daten) Then
            HeaderMain.Values.Heading = "Briefdruck: " & _Beobachtungen.Beringung.Aktenzeichen
        Else
            HeaderMain.Values.Heading = "Briefdruck: " & _Beobachtungen.Wiederfund_Beobachtung(GUID_Daten).Aktenzeichen
        End If


        lstBriefeChecked.Sorted = True
        lstBriefe.Sorted = True

        Select Case _Type
            Case eType.Druckpflicht
                lstBriefeChecked.Visible = True
                lstBriefe.Visible = False

                ' Only the list that gets filled is put into update mode here. Both lists leave
                ' update mode at the end of the method.
                lstBriefeChecked.BeginUpdate()
                lstBriefeChecked.Items.Clear()

                For Each oBrief In Briefe.Druckpflicht
                    oItem = New ComponentFactory.Krypton.Toolkit.KryptonListItem


                    With oItem
                        ' When the letter has ring number alias text, it is added in brackets. For
                        ' example, type "A", addressee "B" and alias "C" give "A an B (C)".
                        beobachter = oBrief.Alias_RingnummerText.Trim

                        If beobachter <> "" Then
                            .ShortText = oBrief.Brieftyp & " an " & oBrief.AdressatText & " (" & beobachter & ")"
                        Else
                            .ShortText = oBrief.Brieftyp & " an " & oBrief.AdressatText
                        End If

                        .Tag = oBrief.GUID_Brief
                    End With
                    lstBriefeChecked.Items.Add(oItem)

                    If clsGlobalFunctions.GUID_Equal(GUID_Brief_Selected, oBrief.GUID_Brief) Then
                        oItem_Selected = oItem
                    End If

                    ' New letters get their options seeded from the registry defaults. Letters
                    ' already present keep the options the user set earlier.
                    If Not _BriefeConfig.ContainsKey(clsGlobalFunctions.FormatGUID_Std(oBrief.GUID_Brief)) Then
                        Dim BriefUpdate As New udtBriefConfig
                        Dim Personentyp As clsEnums.ePersonentyp

                        BriefUpdate.UseAlternativAdress = False
                        BriefUpdate.AddEuringCode = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertEuringCode", "0"))
                        BriefUpdate.AddGoogleMapsLinks = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertPointLinks", "0"))
                        BriefUpdate.AddLebensgeschichte = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertLebensgeschichte", "0"))
                        BriefUpdate.AddKorrektur = False
                        BriefUpdate.AddErinnerung = False
                        BriefUpdate.AddLoeschung = False
                        BriefUpdate.AddEuringCodeEnabled = True
                        BriefUpdate.UseAlternativAdressEnabled = False
                        BriefUpdate.Hinweise = ""

                        ' The addressee is loaded only when the letter has a valid addressee GUID.
                        ' oBeobachter is reset at the end of every pass, so a letter without one
                        ' never sees the previous letter's addressee.
                        If clsGlobalFunctions.IsGUID(oBrief.GUID_Beobachter_Adressat) Then
                            oBeobachter = New clsBeobachter(_App, oBrief.GUID_Beobachter_Adressat)
                        End If

                        If oBeobachter IsNot Nothing Then
                            'Prüfen auf Personentyp
                            Personentyp = oBeobachter.ID_Personentyp

                            ' A letter to a ringing centre always includes the EURING code, and
                            ' its check box is locked so the code cannot be left out.
                            Select Case Personentyp
                                Case clsEnums.ePersonentyp.BirdBase_Zentrale
                                    BriefUpdate.AddEuringCode = True
                                    BriefUpdate.AddEuringCodeEnabled = False

                                Case Else
                                    'Do nothing.
                            End Select


                            'Prüfen, ob alternative Adresse vorhanden ist
                            If oBeobachter.AdresseAlternativ.Trim <> "" Then
                                ' The option to use an alternative address can only be switched on
                                ' when the addressee actually has one.
                                BriefUpdate.UseAlternativAdressEnabled = True
                            End If
                        End If

                        oBeobachter = Nothing

                        _BriefeConfig.Add(clsGlobalFunctions.FormatGUID_Std(oBrief.GUID_Brief), BriefUpdate)
                    End If
                Next

                ' After each rebuild, every pending letter is checked again, so by default
                ' PrintDocuments produces all of them.
                For i = 0 To lstBriefeChecked.Items.Count - 1
                    lstBriefeChecked.SetItemChecked(i, True)
                Next

                ' Keeps the letter that was selected before the reload. When it is no longer
                ' pending, the first letter is selected instead.
                If oItem_Selected IsNot Nothing Then
                    lstBriefeChecked.SelectedItem = oItem_Selected
                Else
                    If lstBriefeChecked.Items.Count > 0 Then
                        lstBriefeChecked.SelectedItem = lstBriefeChecked.Items(0)
                    End If
                End If

            Case eType.Gedruckt
                lstBriefeChecked.Visible = False
                lstBriefe.Visible = True

                lstBriefe.BeginUpdate()
                lstBriefe.Items.Clear()

                For Each oBrief In Briefe.Gedruckt
                    oItem = New ComponentFactory.Krypton.Toolkit.KryptonListItem

                    With oItem
                        ' The print date is formatted as day.month.year. The text assumes every
                        ' printed letter has a print date.
                        .ShortText = oBrief.Brieftyp & " an " & oBrief.AdressatText & " (gedruckt am: " & oBrief.Date_Druck.Value.ToString("dd.MM.yyyy") & ")"
                        .Tag = oBrief.GUID_Brief
                    End With
                    lstBriefe.Items.Add(oItem)

                    If clsGlobalFunctions.GUID_Equal(GUID_Brief_Selected, oBrief.GUID_Brief) Then
                        oItem_Selected = oItem
                    End If
                Next

                If oItem_Selected IsNot Nothing Then
                    lstBriefeChecked.SelectedItem = oItem_Selected
                Else
                    If lstBriefe.Items.Count > 0 Then
                        lstBriefe.SelectedItem = lstBriefe.Items(0)
                    End If
                End If


            Case eType.Alle
                lstBriefeChecked.Visible = False
                lstBriefe.Visible = True

                lstBriefe.BeginUpdate()
                lstBriefe.Items.Clear()


                ' Letter types come from the visible entries of user reference list 70. The
                ' display text is ItemValue and the Tag is the numeric ID_URef.
                ds = _App.Database.GetDataset("SELECT ID_URef AS ID_URef, ItemValue AS ItemValue FROM tblUserRefList WHERE Flag_Visible=1 AND ID_UF=70")

                For Each oRow As DataRow In ds.Tables(0).Rows
                    Select Case CInt(clsGlobalFunctions.NZ(oRow("ID_URef"), 0))
                        ' These type IDs are left out of the free list, and their Case is empty on
                        ' purpose so that nothing is added for them.
                        Case 287, 534, 569, 571, 572, 573, 574, 575, 576, 577, 578, 861


                        Case Else
                            oItem = New ComponentFactory.Krypton.Toolkit.KryptonListItem
                            With oItem
                                .ShortText = clsGlobalFunctions.NZ(oRow("ItemValue"), "")
                                .Tag = clsGlobalFunctions.NZ(oRow("ID_URef"), 0)
                            End With
                            lstBriefe.Items.Add(oItem)

                            ' Remembers the entry whose ID matches the type passed in, so that
                            ' after printing the same letter type stays selected.
                            If clsGlobalFunctions.NZ(oRow("ID_URef"), 0) = ID_Brieftyp_Selected Then
                                oItem_Selected = oItem
                            End If
                    End Select
                Next

                If oItem_Selected IsNot Nothing Then
                    lstBriefe.SelectedItem = oItem_Selected
                Else
                    If lstBriefe.Items.Count > 0 Then
                        lstBriefe.SelectedItem = lstBriefe.Items(0)
                    End If
                End If
        End Select

        ' Runs after the selection has been set, because both methods read the selected item
        ' through GetGUID_Brief and GetID_Brieftyp.
        RefreshAdressatList()
        RefreshButtons()

        ' Both lists leave update mode here, whichever of them was filled.
        lstBriefeChecked.EndUpdate()
        lstBriefe.EndUpdate()
    End Sub


    ''' <summary>
    ''' Matches the controls to the mode. Printed letters can only be viewed, so the options panel
    ''' is collapsed and the button shows a view icon. The other modes keep the panel and a printer
    ''' icon.
    ''' </summary>
    Private Sub RefreshDesign()
        Select Case _Type
            Case eType.Druckpflicht
                lstBriefeChecked.Visible = True
                lstBriefe.Visible = False

                cmdPrint.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons64.printer)
                KryptonSplitContainer.Panel2Collapsed = False
                ToolTip.SetToolTip(cmdPrint, "markierte Dokumente erstellen")


            Case eType.Gedruckt
                lstBriefeChecked.Visible = False
                lstBriefe.Visible = True

                cmdPrint.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons64.document_view)
                ' Hides the options panel, since a printed letter is only shown again and not
                ' regenerated.
                KryptonSplitContainer.Panel2Collapsed = True
                ToolTip.SetToolTip(cmdPrint, "ausgewähltes Dokument anzeigen")

            Case Else
                lstBriefeChecked.Visible = False
                lstBriefe.Visible = True

                cmdPrint.Values.Image = _App.NetObjects.RessourcenFiles.GetImage(Standard.RessourcenFiles.eIcons64.printer)
                KryptonSplitContainer.Panel2Collapsed = False
                ToolTip.SetToolTip(cmdPrint, "ausgewähltes Dokument erstellen")

        End Select
    End Sub


    ''' <summary>
    ''' Prepares the addressee drop-down for the current mode. The printed-letters mode is left
    ''' unchanged.
    ''' </summary>
    Private Sub RefreshAdressatList()
        Dim oBrief As clsBrief

        Select Case _Type
            Case eType.Alle
                Dim GUID_Beobachter As String = ""

                ' In free mode the letter type decides where the addressee comes from. For a
                ' ringer letter (Beringerbrief) it is the ringer of the ringing, when there is one. For
                ' FundmeldungNotHomeZentraleByRing and AnforderungZentrale it is the centre of the ring number, taken
                ' from the centre list. FundmeldungNotHomeZentraleByLocation uses the centre list with no preset.
                ' Any other type uses the observer of the current record.
                Select Case GetID_Brieftyp()
                    Case clsEnums.eBrieftypen.Beringerbrief
                        If Beobachtungen.HasBeringung Then
                            GUID_Beobachter = Beobachtungen.Beringung_GUID_Beobachter
                        End If

                        CheckCombo_Beobachter(False, GUID_Beobachter)

                    Case clsEnums.eBrieftypen.FundmeldungNotHomeZentraleByRing,
                         clsEnums.eBrieftypen.AnforderungZentrale
                        ' The centre is looked up by the centre code of the record's ring number,
                        ' and its GUID is preset in the centre list.
                        GUID_Beobachter = _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Beobachtungen.Ringnummer.Zentrale).GUID_Zentrale

                        CheckCombo_Beobachter(True, GUID_Beobachter)

                    Case clsEnums.eBrieftypen.FundmeldungNotHomeZentraleByLocation
                        GUID_Beobachter = ""

                        CheckCombo_Beobachter(True, GUID_Beobachter)

                    Case Else
                        GUID_Beobachter = Beobachtungen.GetBeobachtung(GUID_Daten).GUID_Beobachter

                        CheckCombo_Beobachter(False, GUID_Beobachter)
                End Select

            ' Loads the selected letter into the Brief cache and resets the drop-down to the
            ' person list with nothing selected. RefreshButtons then sets the actual addressee
            ' and, for centres, switches to the centre list.
            Case eType.Druckpflicht
                Dim GUID_Brief As String = GetGUID_Brief()

                oBrief = Brief(GUID_Brief)

                CheckCombo_Beobachter(False, "")

        End Select
    End Sub


    ''' <summary>
    ''' Sets the enabled state and the values of the option controls for the current mode, then
    ''' builds the information text from the letter type and the addressee. The printed-letters mode
    ''' clears and locks everything and returns before any information text is built.
    ''' </summary>
    Private Sub RefreshButtons()
        Dim s As New StringBuilder
        Dim briefconfig As New udtBriefConfig
        Dim id_brieftyp As clsEnums.eBrieftypen
        Dim oBeobachter As clsBeobachter
        Dim StatusBrief As String

        ' Every check box assignment below would otherwise fire the handler that saves the
        ' registry defaults.
        _LoadData = True

        Select Case _Type
            Case eType.Gedruckt
                chkErinnerung.Enabled = False
                chkInsertLebensgeschichte.Enabled = False
                chkInsertPointLinks.Enabled = False
                chkInsertEuringCode.Enabled = False
                chkKorrektur.Enabled = False
                chkLoeschung.Enabled = False
                chkUseBrief.Enabled = False
                chkUseAlternativeAdresse.Enabled = False

                chkErinnerung.Checked = False
                chkInsertLebensgeschichte.Checked = False
                chkInsertPointLinks.Checked = False
                chkInsertEuringCode.Checked = False
                chkKorrektur.Checked = False
                chkLoeschung.Checked = False
                chkUseBrief.Checked = False
                chkUseAlternativeAdresse.Checked = False

                txtHinweis.IsReadOnly = True
                txtHinweis.Value = ""

                txtAdressat.IsReadOnly = True
                txtAdressat.IsButtonEnabled = False
                txtAdressat.Value = ""

                Exit Sub


            Case eType.Druckpflicht
                ' Looks up the options of the selected letter with GUID_Equal instead of a direct
                ' key lookup, so a GUID spelled differently still matches. When no entry is found,
                ' the options keep their default values: all False and an empty note.
                For Each item In _BriefeConfig.Keys
                    If clsGlobalFunctions.GUID_Equal(item, _GUID_Brief_Selected) Then
                        briefconfig = _BriefeConfig(item)
                        Exit For
                    End If
                Next

                chkUseBrief.Enabled = True
                chkUseAlternativeAdresse.Enabled = briefconfig.UseAlternativAdressEnabled
                chkErinnerung.Enabled = True
                chkInsertLebensgeschichte.Enabled = True
                chkInsertPointLinks.Enabled = True
                ' The EURING box is locked for centre addressees, as decided when the entry was
                ' created in FillData.
                chkInsertEuringCode.Enabled = briefconfig.AddEuringCodeEnabled
                chkKorrektur.Enabled = True
                chkLoeschung.Enabled = True

                chkErinnerung.Checked = briefconfig.AddErinnerung
                chkInsertLebensgeschichte.Checked = briefconfig.AddLebensgeschichte
                chkInsertPointLinks.Checked = briefconfig.AddGoogleMapsLinks
                chkInsertEuringCode.Checked = briefconfig.AddEuringCode
                chkKorrektur.Checked = briefconfig.AddKorrektur
                chkLoeschung.Checked = briefconfig.AddLoeschung
                chkUseAlternativeAdresse.Checked = briefconfig.UseAlternativAdress

                ' Pending letters already have a fixed addressee, so the drop-down is shown for
                ' information only.
                txtAdressat.IsReadOnly = True
                txtAdressat.IsButtonEnabled = False

                txtHinweis.IsReadOnly = False
                txtHinweis.Value = briefconfig.Hinweise


            ' A free letter starts with registry defaults for the four stored options and with
            ' reminder, correction, deletion and alternative address off. Because
            ' txtAdressat_ValueChanged calls this method in this mode, choosing another addressee
            ' resets these options and clears the note.
            Case eType.Alle
                chkErinnerung.Enabled = True
                chkInsertLebensgeschichte.Enabled = True
                chkInsertPointLinks.Enabled = True
                chkInsertEuringCode.Enabled = True
                chkKorrektur.Enabled = True
                chkLoeschung.Enabled = True
                chkUseBrief.Enabled = True
                chkUseAlternativeAdresse.Enabled = True

                chkErinnerung.Checked = False
                chkInsertLebensgeschichte.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertLebensgeschichte", "0"))
                chkInsertPointLinks.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertPointLinks", "0"))
                chkInsertEuringCode.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertEuringCode", "0"))
                chkKorrektur.Checked = False
                chkLoeschung.Checked = False
                chkUseBrief.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseBrief", "0"))
                chkUseAlternativeAdresse.Checked = False

                txtHinweis.IsReadOnly = False
                txtHinweis.Value = ""

                txtAdressat.IsReadOnly = False
                txtAdressat.IsButtonEnabled = True

        End Select

        'Bereich Informationen
        s.Clear()

        ' In printed mode the method has already returned. In free mode the type comes from the
        ' list Tag, and in pending mode from the selected letter.
        id_brieftyp = GetID_Brieftyp()

        'Brieftyp
        If s.Length > 0 Then s.Append(vbCrLf)
        ' The first line is the description of the letter type, looked up in the user reference
        ' list data held in memory.
        s.Append(_App.NetObjects.MemoryData.GetDescription(clsMemoryData.eMemoryDataType.UserRefList, CInt(id_brieftyp)))


        ' GetAdressat returns Nothing when no addressee is chosen. Without an addressee the text
        ' shows only the letter type.
        oBeobachter = GetAdressat()
        If oBeobachter IsNot Nothing Then
            'Text Anrede dazufügen
            Select Case oBeobachter.ID_Personentyp
                Case clsEnums.ePersonentyp.BirdBase_Zentrale
                    If s.Length > 0 Then s.Append(vbCrLf)
                    s.Append("Adressat: " & oBeobachter.Beobachter & " (Beringungszentrale)")

                Case clsEnums.ePersonentyp.Behoerde
                    If s.Length > 0 Then s.Append(vbCrLf)
                    s.Append("Adressat: " & oBeobachter.Beobachter & " (Behörde)")

                Case clsEnums.ePersonentyp.BirdBase_Beringer,
                     clsEnums.ePersonentyp.BirdBase_Finder
                    If s.Length > 0 Then s.Append(vbCrLf)

                    ' Builds the salutation from title, first name and last name, leaving out
                    ' empty parts. For example, title "Dr", an empty first name and last name "X"
                    ' give "Dr X". When all three are empty, a placeholder text is shown.
                    StatusBrief = oBeobachter.Nachname
                    If oBeobachter.Vorname.Trim <> "" Then StatusBrief = oBeobachter.Vorname & " " & StatusBrief
                    If oBeobachter.Anrede.Trim <> "" Then StatusBrief = oBeobachter.Anrede & " " & StatusBrief
                    If StatusBrief.Trim = "" Then StatusBrief = "- keine Anrede vorhanden -"

                    Select Case oBeobachter.ID_Personentyp
                        Case clsEnums.ePersonentyp.BirdBase_Beringer
                            s.Append("Adressat: " & StatusBrief & " (Beringer)")
                        Case clsEnums.ePersonentyp.BirdBase_Finder
                            s.Append("Adressat: " & StatusBrief)
                    End Select

            End Select

            ' For a pending letter the drop-down is switched to the list that holds the
            ' addressee's type, and the addressee is preselected there.
            Select Case _Type
                Case eType.Druckpflicht
                    Select Case oBeobachter.ID_Personentyp
                        Case clsEnums.ePersonentyp.BirdBase_Zentrale
                            CheckCombo_Beobachter(True, oBeobachter.GUID_Beobachter)

                        Case Else
                            CheckCombo_Beobachter(False, oBeobachter.GUID_Beobachter)
                    End Select

                Case eType.Gedruckt
                    txtAdressat.DataTable.Clear()
                    txtAdressat.Refresh()
            End Select

            ' The activity text is read from the user reference list in German, and the line is
            ' added only when that text is not empty.
            StatusBrief = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, oBeobachter.ID_Aktivitaet, clsEnums.eSprache.German)
            If StatusBrief.Trim <> "" Then
                If s.Length > 0 Then s.Append(vbCrLf)
                s.Append("Aktivität des Adressat: " & StatusBrief)
            End If


            'Alternative Adresse
            If oBeobachter.AdresseAlternativ.Trim <> "" Then
                If s.Length > 0 Then s.Append(vbCrLf)
                ' The multi-line address is shown on one line. For example, "a CRLF b" becomes "a,
                ' b".
                s.Append("Alternative Adresse: " & oBeobachter.AdresseAlternativ.Replace(vbCr, "").Replace(vbLf, ", "))
            End If

            'E-Mail adresse
            If oBeobachter.eMail.Trim <> "" Then
                If s.Length > 0 Then s.Append(vbCrLf)
                s.Append("E-Mail-Adresse: " & oBeobachter.eMail)
            End If
        End If

        ' Unlike the printed-letters branch, this path clears the loading guard before it returns.
        txtStatus.Value = s.ToString

        _LoadData = False
    End Sub


    ''' <summary>
    ''' Fills the addressee drop-down with either ringing centres or observers and selects
    ''' SelectedValue. An empty value selects the empty GUID. The Tag of txtAdressat remembers which
    ''' list type is loaded, as the number of the type in text form, so that switching between
    ''' centres and observers drops the old rows.
    ''' </summary>
    Private Sub CheckCombo_Beobachter(UseZentralen As Boolean, ByVal SelectedValue As String)
        Dim datafilter As New List(Of String)
        Dim ItemValue As String = ""
        Dim GUID_Beobachter As Guid
        Dim ComboTyp As clsComboBoxDatasets.eComboDatasetTyp


        ItemValue = SelectedValue

        ' An empty value is replaced by the formatted empty GUID, so the drop-down always has a
        ' value to select and to add.
        If ItemValue.Trim = "" Then
            GUID_Beobachter = Guid.Empty
            ItemValue = clsGlobalFunctions.FormatGUID_Std(GUID_Beobachter.ToString)
        End If

        If UseZentralen Then
            ComboTyp = clsComboBoxDatasets.eComboDatasetTyp.BirdBase_Zentralen
        Else
            ComboTyp = clsComboBoxDatasets.eComboDatasetTyp.Beobachter
        End If

        ' With no Tag yet, or with a Tag for the other list type, the loaded rows belong to a
        ' different list and are cleared.
        If txtAdressat.Tag Is Nothing Then
            txtAdressat.ClearDataTable()

        Else
            If txtAdressat.Tag.ToString.ToUpper <> CInt(ComboTyp).ToString.ToUpper Then
                txtAdressat.ClearDataTable()
            End If
        End If

        'Datensatz erzeugen
        If txtAdressat.DataTable Is Nothing Or Not _App.NetObjects.ComboBoxDatasets.InCache(ComboTyp) Then
            datafilter.Clear()
            datafilter.Add(_App.NetObjects.ComboBoxDatasets.DisplayMember(ComboTyp))

            With txtAdressat
                .Type = Standard.Controls.FilterTextBox.eType.DropDownList
                .OwnerForm = MyBase.ParentForm
                ' Binds a new standard data table for the list type with its display and value
                ' columns. Filtering runs on the display column only.
                .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(ComboTyp, True, 0, clsEnums.eAddInType.Unbekannt, "", ""), _App.NetObjects.ComboBoxDatasets.DisplayMember(ComboTyp), _App.NetObjects.ComboBoxDatasets.ValueMember(ComboTyp), datafilter)
                .IsShowAllIfOnlyOneLeft = True
            End With
        Else
            ' When the table is already loaded and the cached data set is still valid, only its
            ' values are cleared and the rows are kept.
            _App.NetObjects.ComboBoxDatasets.ClearValues(txtAdressat.DataTable, ComboTyp)
        End If


        ' Adds the requested value when it is not among the rows, so that the preset centre or the
        ' empty GUID can always be selected.
        If Not _App.NetObjects.ComboBoxDatasets.ContainsValue(txtAdressat.DataTable, ComboTyp, ItemValue) Then
            _App.NetObjects.ComboBoxDatasets.AddValue(txtAdressat.DataTable, ComboTyp, ItemValue)
        End If

        If txtAdressat.MustRefresh Then
            txtAdressat.Refresh()
        End If

        txtAdressat.Value = ItemValue

        ' Records the list type now loaded, for the comparison made on the next call.
        txtAdressat.Tag = CInt(ComboTyp).ToString.ToUpper
    End Sub


    ''' <summary>
    ''' Returns the first selected item whose Tag is a GUID, in standard format, or an empty string.
    ''' In free mode the Tags are numeric type IDs, so the result there is always empty.
    ''' </summary>
    Private Function GetGUID_Brief() As String

        Select Case _Type
            Case eType.Gedruckt
                If lstBriefe.SelectedItems.Count = 0 Then
                    Return ""
                Else
                    For Each item As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstBriefe.SelectedItems
                        If clsGlobalFunctions.IsGUID(item.Tag) Then
                            Return clsGlobalFunctions.FormatGUID_Std(item.Tag)
                        End If
                    Next
                End If

            Case eType.Druckpflicht
                If lstBriefeChecked.SelectedItems.Count = 0 Then
                    Return ""
                Else
                    For Each item As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstBriefeChecked.SelectedItems
                        If clsGlobalFunctions.IsGUID(item.Tag) Then
                            Return clsGlobalFunctions.FormatGUID_Std(item.Tag)
                        End If
                    Next
                End If
        End Select

        Return ""
    End Function


    ''' <summary>
    ''' Collects the letters to process. For printed letters these are the selected items. For
    ''' pending letters they are the checked items, not the selected ones. Tags that are not GUIDs
    ''' are skipped.
    ''' </summary>
    Private Function GetGUIDs_Brief() As List(Of String)
        Dim result As New List(Of String)

        Select Case _Type
            Case eType.Gedruckt
                If lstBriefe.SelectedItems.Count = 0 Then
                    Return result
                Else
                    For Each item As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstBriefe.SelectedItems
                        If clsGlobalFunctions.IsGUID(item.Tag) Then
                            result.Add(clsGlobalFunctions.FormatGUID_Std(item.Tag))
                        End If
                    Next
                End If

            Case eType.Druckpflicht
                If lstBriefeChecked.CheckedItems.Count = 0 Then
                    Return result
                Else
                    For Each item As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstBriefeChecked.CheckedItems
                        If clsGlobalFunctions.IsGUID(item.Tag) Then
                            result.Add(clsGlobalFunctions.FormatGUID_Std(item.Tag))
                        End If
                    Next
                End If
        End Select

        Return result
    End Function


    ''' <summary>
    ''' Returns the letter type for the current selection, or 0 when nothing usable is selected.
    ''' Printed mode always gives 0.
    ''' </summary>
    Private Function GetID_Brieftyp() As clsEnums.eBrieftypen
        Dim Brief As clsBrief
        Dim GUID_Brief As String

        Select Case _Type
            Case eType.Alle
                If lstBriefe.SelectedItems.Count = 0 Then
                    Return 0
                Else
                    Dim item As ComponentFactory.Krypton.Toolkit.KryptonListItem = lstBriefe.SelectedItem

                    ' Only a numeric Tag is converted, so a missing or non-numeric Tag gives 0
                    ' instead of a conversion error.
                    If Standard.BaseClasses.clsGlobalFunctions.IsNumber(item.Tag) Then
                        Return CInt(item.Tag)
                    Else
                        Return 0
                    End If
                End If

            Case eType.Druckpflicht
                If lstBriefeChecked.SelectedItems.Count = 0 Then
                    Return 0
                Else
                    ' The type is read from the selected letter through the cached Brief property.
                    GUID_Brief = GetGUID_Brief()

                    Brief = Me.Brief(GUID_Brief)
                    If Brief IsNot Nothing Then
                        Return Brief.ID_Brieftyp
                    Else
                        Return 0
                    End If
                End If
        End Select

        Return 0
    End Function


    ''' <summary>
    ''' Returns the addressee of the current selection as a freshly loaded clsBeobachter, or Nothing
    ''' when there is none or the mode is printed letters.
    ''' </summary>
    Private Function GetAdressat() As clsBeobachter
        Dim GUID_Beobachter_Adressat As String
        Dim oBeobachter As clsBeobachter
        Dim Brief As clsBrief
        Dim GUID_Brief As String


        Select Case _Type
            Case eType.Alle
                ' In free mode the drop-down value is the GUID of the chosen centre or observer,
                ' and it is passed through Functions to get the addressee GUID that is loaded.
                GUID_Beobachter_Adressat = txtAdressat.Value

                If clsGlobalFunctions.GUID_Empty(GUID_Beobachter_Adressat) Then
                    Return Nothing
                End If

                GUID_Beobachter_Adressat = Functions.GetGUID_Beobachter_Adressat(GUID_Beobachter_Adressat)
                oBeobachter = New clsBeobachter(_App, GUID_Beobachter_Adressat)

                Return oBeobachter

            Case eType.Druckpflicht
                GUID_Brief = GetGUID_Brief()
                If clsGlobalFunctions.GUID_Empty(GUID_Brief) Then
                    Return Nothing
                End If

                ' The letter is loaded anew here rather than taken from the Brief cache, so the
                ' cached instance is left unchanged.
                Brief = New clsBrief(_App, GUID_Brief)
                oBeobachter = New clsBeobachter(_App, Brief.GUID_Beobachter_Adressat)

                Return oBeobachter

            Case eType.Gedruckt
                Return Nothing

            Case Else
                Return Nothing
        End Select
    End Function


    ''' <summary>
    ''' Builds the documents for the current mode and shows them in frmShowBrief. Printed letters
    ''' are only reopened from their stored files. Pending letters are each updated, rendered with
    ''' their own stored options and added with the e-mail subject and body. A free letter is
    ''' rendered once for the chosen addressee and type. After the dialog closes, the print status
    ''' is updated and the list is reloaded with the same selection.
    ''' </summary>
    Private Sub PrintDocuments()
        Dim Dialog As frmShowBrief = Nothing
        Dim Brief As clsBrief = Nothing
        Dim Beobachter As clsBeobachter = Nothing
        Dim PDFAttachment As Standard.PDF.SyncfusionPDF.PDFDocument = Nothing
        Dim oListFiles As List(Of String)
        Dim ID_Brieftyp As clsEnums.eBrieftypen
        Dim BriefUpdate As New udtBriefUpdate
        Dim oTextbausteine As clsTextbausteine = Nothing
        Dim oTextbaustein As clsTextbaustein = Nothing
        Dim BriefConfig As udtBriefConfig
        Dim Betreff, Message, FileName, Tempfolder As String
        Dim FileFunctions As New Standard.BaseClasses.clsFileFunctions
        Dim Base64 As String
        Dim memStream As System.IO.MemoryStream
        Dim oItem As ComponentFactory.Krypton.Toolkit.KryptonListItem = Nothing
        Dim GUID_Brief_Selected As String = ""
        Dim ID_Brieftyp_Selected As Integer = 0

        ' Saves the check boxes into the options entry of the selected pending letter first, so
        ' the letter that is still being edited is printed with its current options.
        StoreConfigData()

        oTextbausteine = New clsTextbausteine(_App)

        'Dialog erzeugen
        Dialog = New frmShowBrief(_App)
        Try
        ' The right side is a comparison, so e-mail sending is allowed only when chkUseBrief is
        ' unchecked.
        Dialog.IsAllowEMail = chkUseBrief.Checked = False

        Select Case _Type
            Case eType.Gedruckt
                ' The Exit Sub statements inside the Try still run the Finally block, so the
                ' dialog is disposed on every path.
                If lstBriefe.SelectedItems.Count = 0 Then Exit Sub

                oListFiles = GetGUIDs_Brief()
                Dialog.ClearDocuments()

                For Each GUID_Brief As String In oListFiles
                    Brief = New clsBrief(_App, GUID_Brief)

                    ' Printed letters whose file no longer exists are skipped. When none remain,
                    ' no dialog is shown.
                    If System.IO.File.Exists(Brief.FilePath) Then
                        Dialog.AddDocument("", Nothing, "", Brief, "", "", "", "", "", "", "", "", False)
                    End If
                Next

                If Dialog.CountDocuments > 0 Then
                    Dialog.ShowDialog(Me)
                End If


            Case eType.Druckpflicht
                If lstBriefeChecked.CheckedItems.Count = 0 Then Exit Sub
                ' Remembers the first selected letter, so that it stays selected after FillData
                ' reloads the list.
                oItem = lstBriefeChecked.SelectedItems(0)
                GUID_Brief_Selected = clsGlobalFunctions.NZ(oItem.Tag, "")

                oListFiles = GetGUIDs_Brief()
                Dialog.ClearDocuments()

                For Each GUID_Brief As String In oListFiles
                    'Daten holen
                    Brief = New clsBrief(_App, GUID_Brief)
                    Beobachter = New clsBeobachter(_App, Brief.GUID_Beobachter_Adressat)

                    ' Setting the letter type lets oTextbausteine provide the matching e-mail text
                    ' type, which is used for the subject and body below. UpdateBrief then writes
                    ' the type, record, addressee and alias onto the letter and returns the folder
                    ' and file-number data.
                    oTextbausteine.ID_Brieftyp = Brief.ID_Brieftyp

                    'Brief updaten
                    BriefUpdate = UpdateBrief(Brief, Brief.ID_Brieftyp, Beobachter.GUID_Beobachter_Adressat, Beobachter.Beobachter_Name_With_Anrede, Brief.GUID_RingnummerAlias)

                    'Pdf erstellen
                    BriefConfig = New udtBriefConfig

                    'Config holen
                    For Each item In _BriefeConfig.Keys
                        ' Looks up the stored options of this letter with GUID_Equal. A letter
                        ' without an entry is rendered with all options off and no note.
                        If clsGlobalFunctions.GUID_Equal(item, GUID_Brief) Then
                            BriefConfig = _BriefeConfig(item)
                            Exit For
                        End If
                    Next

                    PDFAttachment = CreatePDFDocument(Brief.ID_Brieftyp, Brief.GUID_Beobachter_Adressat, Brief.GUID_RingnummerAlias, BriefConfig)
                    ' When no PDF can be produced for a letter, it is left out and the loop goes
                    ' on with the next one.
                    If PDFAttachment Is Nothing Then Continue For

                    'Emailbetreff und den MailInhalt erzeugen
                    oTextbaustein = New clsTextbaustein(_App, oTextbausteine.ID_Brieftyp_EMail, "Betreff")
                    Betreff = oTextbaustein.Content(Beobachter.ID_Sprache)
                    ' The subject and body are taken in the addressee's language and then passed
                    ' through the editor. That editor was just configured by CreatePDFDocument for
                    ' this letter, so the order of these calls matters.
                    Betreff = BriefEditor.UpdateContent(Betreff, Beobachter.ID_Sprache)

                    oTextbaustein = New clsTextbaustein(_App, oTextbausteine.ID_Brieftyp_EMail, "Inhalt")
                    Message = oTextbaustein.Content(Beobachter.ID_Sprache)
                    Message = BriefEditor.UpdateContent(Message, Beobachter.ID_Sprache)

                    'Pdf als Base64 und als Stream der Dialogfiles hinzufügen
                    Tempfolder = ""
                    ' Builds a full temporary path, adding a trailing backslash when the folder
                    ' lacks one. For example, folder "C:\t" and name "x.pdf" give "C:\t\x.pdf".
                    FileName = FileFunctions.GetTempFileName(".pdf", Tempfolder, False)
                    If Not Tempfolder.EndsWith("\") Then Tempfolder = Tempfolder & "\"
                    FileName = Tempfolder & FileName

                    ' The PDF is saved to disk only to read it back as Base64. The stream is
                    ' passed on as well, and the PDF wrapper is then released.
                    PDFAttachment.PDFDocument.Save(FileName)
                    Base64 = FileFunctions.FileToBase64(FileName)
                    memStream = PDFAttachment.PDFDocumentStream
                    PDFAttachment = Nothing

                    'Datei aus dem Filesystem löschen, da wird alles in den Speicher übertragen haben
                    If System.IO.File.Exists(FileName) Then
                        ' When the temporary file cannot be deleted, a warning is shown and
                        ' processing continues, since the data is already in memory.
                        Try
                            System.IO.File.Delete(FileName)

                        Catch ex As Exception
                            MessageBox.Show("Bestehende Datei konnte nicht gelöscht werden." & vbCrLf & vbCrLf & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try
                    End If


                    ' The file name is emptied, so the dialog receives the document as Base64 and
                    ' as a stream but without a path.
                    FileName = ""
                    Dialog.AddDocument(Base64, memStream, FileName, Brief, Beobachter.eMail, Betreff, Message, BriefUpdate.FolderPraefix, BriefUpdate.FolderJahr, BriefUpdate.Aktenzeichen, Brief.AdressatText, Beobachter.AnredeText(Beobachter.ID_Sprache), BriefConfig.AddLebensgeschichte)

                Next


                'Dialog eröffnen und anzeigen
                If Dialog.CountDocuments > 0 Then
                    Dialog.ShowDialog(Me)

                    ' Runs only when the dialog was shown. The Briefe cache is then cleared, so
                    ' the reload reads the new print state from the data.
                    UpdateZusatzData.UpdateDruckstatusRingnummer(Beobachtungen.Ringnummer)

                    Briefe.ClearData()
                    FillData(GUID_Brief_Selected)
                End If

            Case eType.Alle
                If lstBriefe.SelectedItems.Count = 0 Then Exit Sub

                oItem = lstBriefe.SelectedItems(0)
                ID_Brieftyp_Selected = clsGlobalFunctions.NZ(oItem.Tag, 0)

                Dialog.ClearDocuments()

                'Beobachter holen, dessen Name im Brief vorhanden sein muss
                Beobachter = GetAdressat()
                ' A free letter needs an addressee, so the user is asked to pick one and nothing
                ' is created.
                If Beobachter Is Nothing Then
                    MessageBox.Show("Bitte geben Sie zunächst einen Adressaten an.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                ID_Brieftyp = GetID_Brieftyp()

                ' A new letter object without a GUID. UpdateBrief fills its type, record and
                ' addressee, and the dialog receives it with the document.
                Brief = New clsBrief(_App)
                Brief.ID_Brieftyp = ID_Brieftyp

                oTextbausteine.ID_Brieftyp = Brief.ID_Brieftyp

                'Brief updaten
                BriefUpdate = UpdateBrief(Brief, ID_Brieftyp, Beobachter.GUID_Beobachter_Adressat, Beobachter.Beobachter_Name_With_Anrede, Brief.GUID_RingnummerAlias)


                'Pdf Config speichern
                BriefConfig = New udtBriefConfig
                ' Free letters have no stored entry, so the options are read directly from the
                ' controls. The two Enabled flags stay False because they are not used for
                ' rendering.
                With BriefConfig
                    .AddErinnerung = chkErinnerung.Checked
                    .AddEuringCode = chkInsertEuringCode.Checked
                    .AddGoogleMapsLinks = chkInsertPointLinks.Checked
                    .AddKorrektur = chkKorrektur.Checked
                    .AddLebensgeschichte = chkInsertLebensgeschichte.Checked
                    .AddLoeschung = chkLoeschung.Checked
                    .Hinweise = txtHinweis.Value.Trim
                    .UseAlternativAdress = chkUseAlternativeAdresse.Checked
                End With

                'Pdf erstellen
                PDFAttachment = CreatePDFDocument(ID_Brieftyp, Beobachter.GUID_Beobachter_Adressat, "", BriefConfig)
                ' When no PDF can be produced, the method returns without showing the dialog. The
                ' Finally block still disposes it.
                If PDFAttachment Is Nothing Then Exit Sub

                'Emailbetreff und den MailInhalt erzeugen
                oTextbaustein = New clsTextbaustein(_App, oTextbausteine.ID_Brieftyp_EMail, "Betreff")
                Betreff = oTextbaustein.Content(Beobachter.ID_Sprache)
                Betreff = BriefEditor.UpdateContent(Betreff, Beobachter.ID_Sprache)

                oTextbaustein = New clsTextbaustein(_App, oTextbausteine.ID_Brieftyp_EMail, "Inhalt")
                Message = oTextbaustein.Content(Beobachter.ID_Sprache)
                Message = BriefEditor.UpdateContent(Message, Beobachter.ID_Sprache)


                'Pdf als Base64 und als Stream der Dialogfiles hinzufügen
                Tempfolder = ""
                FileName = FileFunctions.GetTempFileName(".pdf", Tempfolder, False)
                If Not Tempfolder.EndsWith("\") Then Tempfolder = Tempfolder & "\"
                FileName = Tempfolder & FileName

                PDFAttachment.PDFDocument.Save(FileName)
                Base64 = FileFunctions.FileToBase64(FileName)
                memStream = PDFAttachment.PDFDocumentStream
                PDFAttachment = Nothing

                'Datei aus dem Filesystem löschen, da wird alles in den Speicher übertragen haben
                If System.IO.File.Exists(FileName) Then
                    Try
                        System.IO.File.Delete(FileName)

                    Catch ex As Exception
                        MessageBox.Show("Bestehende Datei konnte nicht gelöscht werden." & vbCrLf & vbCrLf & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End Try
                End If

                FileName = ""
                ' The life history flag is read from the check box here, which matches the value
                ' just written into BriefConfig.
                Dialog.AddDocument(Base64, memStream, FileName, Brief, Beobachter.eMail, Betreff, Message, BriefUpdate.FolderPraefix, BriefUpdate.FolderJahr, BriefUpdate.Aktenzeichen, Brief.AdressatText, Beobachter.AnredeText(Beobachter.ID_Sprache), chkInsertLebensgeschichte.Checked)

                'Dialog eröffnen und anzeigen
                If Dialog.CountDocuments > 0 Then
                    Dialog.ShowDialog(Me)

                    UpdateZusatzData.UpdateDruckstatusRingnummer(Beobachtungen.Ringnummer)

                    Briefe.ClearData()
                    ' Reloads the free list and selects the same letter type again through its ID.
                    FillData(, ID_Brieftyp_Selected)
                End If
        End Select
        Finally
            ' Runs on every exit, including the early returns inside the Try.
            Dialog.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Writes type, record GUID, addressee GUID, addressee text and alias onto oBrief, and derives
    ''' the folder prefix and year from the record's Aktenzeichen. When the record has no
    ''' Aktenzeichen, they come from the centre of the record and from the date of the find instead.
    ''' Only the recovery that matches GUID_Daten is read.
    ''' </summary>
    Private Function UpdateBrief(ByRef oBrief As clsBrief, ByVal ID_Brieftyp As clsEnums.eBrieftypen, ByVal GUID_Beobachter As String, ByVal Adressat As String, ByVal GUID_RingnummerAlias As String) As udtBriefUpdate
        Dim Beobachtung As clsBirdBaseBeobachtung
        Dim Aktenzeichen As String = ""
        Dim atmp() As String
        Dim Jahr As String = ""
        Dim Praefix As String = ""
        Dim UpdateData As New udtBriefUpdate

        UpdateData.Aktenzeichen = ""
        UpdateData.FolderJahr = ""
        UpdateData.FolderPraefix = ""

        ' The recovery that belongs to the current record supplies the file number, the centre,
        ' the find type and the date.
        Beobachtung = Beobachtungen.Wiederfund_Beobachtung(GUID_Daten)

        Aktenzeichen = Beobachtung.Aktenzeichen
        ' Parses an existing Aktenzeichen. The text after the first "/" becomes the year. For
        ' example, "AB 12/2020" gives the year "2020".
        If Aktenzeichen.Trim <> "" Then
            If Aktenzeichen.Contains("/") Then
                atmp = Aktenzeichen.Split("/"c)
                Jahr = atmp(1).Trim  'So ganz ist das Jahr nicht verlässlich. Es kann auch bei altem Aktenzeichen vollkommen anders sein als das Jahr des Wiederfundes.
            End If

            'Prüfen, ob der Wiederfund oder die Beringung zum Home-Zentrale gehört.
            Praefix = ""

            ' The four configured prefixes are tried in turn, and the first one found anywhere in
            ' the Aktenzeichen wins.
            If Praefix.Trim = "" Then
                If Aktenzeichen.Contains(_App.Optionen.BirdBaseSettings.PraefixBeringungHome) Then
                    Praefix = _App.Optionen.BirdBaseSettings.PraefixBeringungHome
                End If
            End If

            If Praefix.Trim = "" Then
                If Aktenzeichen.Contains(_App.Optionen.BirdBaseSettings.PraefixBeringungNotHome) Then
                    Praefix = _App.Optionen.BirdBaseSettings.PraefixBeringungNotHome
                End If
            End If

            If Praefix.Trim = "" Then
                If Aktenzeichen.Contains(_App.Optionen.BirdBaseSettings.PraefixWiederfundHome) Then
                    Praefix = _App.Optionen.BirdBaseSettings.PraefixWiederfundHome
                End If
            End If

            If Praefix.Trim = "" Then
                If Aktenzeichen.Contains(_App.Optionen.BirdBaseSettings.PraefixWiederfundNotHome) Then
                    Praefix = _App.Optionen.BirdBaseSettings.PraefixWiederfundNotHome
                End If
            End If

            ' When the Aktenzeichen contains a space, the text before the first space becomes the
            ' prefix, replacing any configured prefix found above. "AB 12/2020" gives the prefix
            ' "AB".
            If Aktenzeichen.Contains(" ") Then
                atmp = Aktenzeichen.Split(" "c)
                Praefix = atmp(0).Trim
            End If

            ' When neither a configured prefix nor a space is found, the first two characters of
            ' the Aktenzeichen are used as the prefix.
            If Praefix.Trim = "" Then
                Praefix = Aktenzeichen.Substring(0, 2)
            End If



        Else
            'Praefix setzen
            Praefix = ""

            ' Without an Aktenzeichen, the prefix depends on two things: whether the record's
            ' centre is the home centre, and whether the record is the ringing or a recovery. The
            ' year is the year of the record's date, which must have a value.
            If _App.NetObjects.BirdBaseZentralen.ZentraleByCode(Beobachtung.Zentrale).IsHomeZentrale Then
                Select Case Beobachtung.ID_FundTyp
                    Case clsEnums.eFundTyp.Beringung
                        Praefix = _App.Optionen.BirdBaseSettings.PraefixBeringungHome

                    Case Else
                        Praefix = _App.Optionen.BirdBaseSettings.PraefixWiederfundHome
                End Select
            Else
                Select Case Beobachtung.ID_FundTyp
                    Case clsEnums.eFundTyp.Beringung
                        Praefix = _App.Optionen.BirdBaseSettings.PraefixBeringungNotHome

                    Case Else
                        Praefix = _App.Optionen.BirdBaseSettings.PraefixWiederfundNotHome
                End Select
            End If

            'Jahr setzen
            Jahr = CStr(Beobachtung.Datum.Value.Year)
        End If

        ' Puts the addressee text on one line. CRLF pairs become ", ", and any CR or LF left over
        ' is removed. For example, "N CRLF S" becomes "N, S".
        Adressat = Adressat.Replace(vbCrLf, ", ")
        Adressat = Adressat.Replace(vbCr, "")
        Adressat = Adressat.Replace(vbLf, "")
        Adressat = Adressat.Trim

        ' oBrief is changed in place. ByRef is not needed for these changes, since only its
        ' properties are set.
        With oBrief
            .ID_Brieftyp = ID_Brieftyp
            .GUID_Daten = GUID_Daten
            .GUID_Beobachter = GUID_Beobachter
            .Adressat = Adressat
            .GUID_RingnummerAlias = GUID_RingnummerAlias
        End With

        UpdateData.Aktenzeichen = Aktenzeichen
        UpdateData.FolderJahr = Jahr
        UpdateData.FolderPraefix = Praefix

        Return UpdateData
    End Function


    ''' <summary>
    ''' Sets up the shared BriefEditor with the EURING lines of the record and with the options in
    ''' BriefConfig, then asks it for the PDF of the given letter type. The editor is left
    ''' configured for this letter, which PrintDocuments relies on when it fills in the e-mail texts
    ''' right after this call.
    ''' </summary>
    Private Function CreatePDFDocument(ByVal ID_Brieftyp As clsEnums.eBrieftypen, ByVal GUID_Beobachter_Adressat As String, ByVal GUID_RingnummerAlias As String, ByVal BriefConfig As udtBriefConfig) As Standard.PDF.SyncfusionPDF.PDFDocument
        Dim Beobachtung As clsBirdBaseBeobachtung
        Dim euring_beringung As String = ""
        Dim euring_wiederfund As String = ""

        'Daten holen
        If clsGlobalFunctions.GUID_Equal(Beobachtungen.Beringung_GUID_Daten, GUID_Daten) Then
            ' When the record is the ringing itself, only the ringing line is produced and the
            ' recovery line stays empty.
            Beobachtung = Beobachtungen.GetBeobachtung(GUID_Daten)
            If Beobachtung IsNot Nothing Then
                euring_beringung = Converter.BeobachtungToLine(Beobachtung, Interfaces.clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus, False)
            End If

            euring_wiederfund = ""
        Else
            ' For a recovery, the ringing line comes from the ringing record of the set and the
            ' recovery line comes from the current record.
            Beobachtung = Beobachtungen.GetBeobachtung(Beobachtungen.Beringung_GUID_Daten)
            If Beobachtung IsNot Nothing Then
                euring_beringung = Converter.BeobachtungToLine(Beobachtung, Interfaces.clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus, False)
            End If


            Beobachtung = Beobachtungen.GetBeobachtung(GUID_Daten)
            If Beobachtung IsNot Nothing Then
                euring_wiederfund = Converter.BeobachtungToLine(Beobachtung, Interfaces.clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus, False)
            End If

        End If

        ' The summary and draft options are always switched off for letters created here.
        With BriefEditor
            .InsertZusammenfassung = False
            .InsertLebensgeschichte = BriefConfig.AddLebensgeschichte
            .InsertPointLink = BriefConfig.AddGoogleMapsLinks
            .InsertEuringCode = BriefConfig.AddEuringCode
            .InsertKorrekur = BriefConfig.AddKorrektur
            .InsertErinnerung = BriefConfig.AddErinnerung
            .InsertEntwurf = False
            .InsertLoeschung = BriefConfig.AddLoeschung
            .UseAlternativAdress = BriefConfig.UseAlternativAdress
            .Hinweis = BriefConfig.Hinweise

            .GUID_Daten = GUID_Daten
            .Euring_Beringung = euring_beringung
            .Euring_Wiederfund = euring_wiederfund
            .Beobachtungen = Beobachtungen

            .GUID_Beobachter = GUID_Beobachter_Adressat
            .GUID_RingnummerAlias = GUID_RingnummerAlias
        End With

        ' The result can be Nothing, which PrintDocuments treats as no document for this letter.
        Return BriefEditor.GetPDFDocument(ID_Brieftyp)
    End Function


    ''' <summary>
    ''' Copies the current check boxes and note into the options entry of the selected pending
    ''' letter. It does nothing in the other modes or when the selected letter has no entry.
    ''' </summary>
    Private Sub StoreConfigData()
        Dim briefconfig As udtBriefConfig

        Select Case _Type
            Case eType.Druckpflicht
                For Each item In _BriefeConfig.Keys
                    If clsGlobalFunctions.GUID_Equal(item, _GUID_Brief_Selected) Then
                        briefconfig = _BriefeConfig(item)
                        ' The options are a structure, so a copy is read out and changed, and the
                        ' entry is removed and then added back. The loop ends at once with Exit
                        ' For, because the key collection has changed.
                        _BriefeConfig.Remove(item)

                        'Werte temporär zwischenspeichern
                        briefconfig.AddErinnerung = chkErinnerung.Checked
                        briefconfig.AddEuringCode = chkInsertEuringCode.Checked
                        briefconfig.AddGoogleMapsLinks = chkInsertPointLinks.Checked
                        briefconfig.AddKorrektur = chkKorrektur.Checked
                        briefconfig.AddLebensgeschichte = chkInsertLebensgeschichte.Checked
                        briefconfig.AddLoeschung = chkLoeschung.Checked
                        briefconfig.Hinweise = txtHinweis.Value.Trim
                        briefconfig.UseAlternativAdress = chkUseAlternativeAdresse.Checked

                        _BriefeConfig.Add(item, briefconfig)
                        Exit For
                    End If
                Next
        End Select
    End Sub


    ''' <summary>
    ''' Sets the dialog result before closing, so a caller using ShowDialog can tell Cancel from OK.
    ''' </summary>
    Private Sub FormFooter_CancelButtonClick() Handles FormFooter.CancelButtonClick
        MyBase.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub FormFooter_OKButtonClick() Handles FormFooter.OKButtonClick
        MyBase.DialogResult = DialogResult.OK
        Me.Close()
    End Sub


    ''' <summary>
    ''' StoreConfigData must run before _GUID_Brief_Selected is updated, so the check boxes are
    ''' saved into the letter that is being left before the new letter's options are loaded.
    ''' </summary>
    Private Sub lstBriefeChecked_SelectedValueChanged(sender As Object, e As EventArgs) Handles lstBriefeChecked.SelectedValueChanged
        StoreConfigData()

        ' With an empty list, only the status text is cleared and the remembered selection is
        ' kept.
        If lstBriefeChecked.Items.Count = 0 Then
            txtStatus.Value = ""
            Exit Sub
        End If

        _GUID_Brief_Selected = GetGUID_Brief()

        RefreshAdressatList()
        RefreshButtons()
    End Sub


    ''' <summary>
    ''' Printed and free letters keep no options entries, so nothing is saved before the refresh.
    ''' </summary>
    Private Sub lstBriefe_SelectedValueChanged(sender As Object, e As EventArgs) Handles lstBriefe.SelectedValueChanged
        If lstBriefe.Items.Count = 0 Then
            txtStatus.Value = ""
            Exit Sub
        End If

        RefreshAdressatList()
        RefreshButtons()
    End Sub


    ''' <summary>
    ''' Saves the window size and position under the form's registry name, and InitForm restores
    ''' them on the next open.
    ''' </summary>
    Private Sub frmCreateBrief_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        With _App.NetObjects.Controls
            .SaveFormStatus(Me, _App.Version.AppTitle, cRegistryName)
        End With
    End Sub


    ''' <summary>
    ''' Only a free letter has an editable addressee. There, a change updates the information text
    ''' and resets the options.
    ''' </summary>
    Private Sub txtAdressat_ValueChanged(Sender As Object) Handles txtAdressat.ValueChanged

        Select Case _Type
            Case eType.Alle
                RefreshButtons()
        End Select
    End Sub


    ''' <summary>
    ''' Stores the four options as the new registry defaults before printing, as "1" or "0".
    ''' </summary>
    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertLebensgeschichte", IIf(chkInsertLebensgeschichte.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseBrief", IIf(chkUseBrief.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertEuringCode", IIf(chkInsertEuringCode.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertPointLinks", IIf(chkInsertPointLinks.Checked, "1", "0"))


        PrintDocuments()
    End Sub


    ''' <summary>
    ''' One handler serves all four stored options. On any user change it writes all four back to
    ''' the registry. While code fills the boxes, _LoadData is set and nothing is written.
    ''' </summary>
    Private Sub chkInsertLebensgeschichte_CheckedChanged(sender As Object, e As EventArgs) Handles chkInsertLebensgeschichte.CheckedChanged, chkUseBrief.CheckedChanged, chkInsertEuringCode.CheckedChanged, chkInsertPointLinks.CheckedChanged
        If _LoadData Then Exit Sub
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertLebensgeschichte", IIf(chkInsertLebensgeschichte.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseBrief", IIf(chkUseBrief.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertEuringCode", IIf(chkInsertEuringCode.Checked, "1", "0"))
        _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "InsertPointLinks", IIf(chkInsertPointLinks.Checked, "1", "0"))
    End Sub


End Class
End Namespace
