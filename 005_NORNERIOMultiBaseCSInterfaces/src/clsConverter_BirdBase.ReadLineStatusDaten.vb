' Turns one fixed-width import line into properties of a clsBirdBaseBeobachtung. ReadLine_Status
' fills status, find and origin codes, and ReadLine_Daten fills sex, age, brood number,
' measurements and Code_Beringer_SDF. For each field, a Select Case on the file type picks a
' column and width, a blank value is skipped, and code values are translated into IDs through
' BirdBaseMapping, Mapping_Euring or Mapping_BirdBase. A failed lookup or non-numeric measurement
' is reported through AddError and makes the method return False, but the remaining fields of the
' line are still read. clsConverter_Error is a plain holder for one message with a flag, a remark
' and a reference number.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Partial Public Class clsConverter_BirdBase

#Region "Declarations"

#End Region

#Region "Read"

    ''' <summary>
    ''' Fills the status-related IDs of oBeobachtung from one line. It returns True unless at least
    ''' one present code could not be mapped. A field with no column for the given file type, or
    ''' with blank text, leaves the existing property value untouched. Properties are set on the
    ''' caller's object, and the reference itself is never reassigned.
    ''' </summary>
    Private Function ReadLine_Status(sLine As String, ByRef oBeobachtung As clsBirdBaseBeobachtung, ID_FileType As clsEnums.eTypeBirdBaseSDF) As Boolean
        Dim bReturn As Boolean = False
        ' Never assigned in this method, so it keeps its default False. Each "bReturn And
        ' bReturn_Inner" below therefore turns the result False as soon as an error branch runs.
        Dim bReturn_Inner As Boolean
        Dim sSourceField As String
        Dim iBirdBaseID As Integer

        ' Starts True and can only be switched to False inside an error branch, so one bad field
        ' marks the whole line without stopping the fields that follow.
        bReturn = True

        'BStatus_1
        sSourceField = ""
        ' Column and width depend on the file type. Types not listed leave sSourceField empty, so
        ' the field is skipped below. The Greifswalder Oie layouts hold the four status codes
        ' eight columns earlier than the BeriHidd Beringungen layouts (40-43 versus 48-51).
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sSourceField = GetLineText(sLine, 48, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sSourceField = GetLineText(sLine, 48, 1)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sSourceField = GetLineText(sLine, 40, 1)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sSourceField = GetLineText(sLine, 40, 1)
        End Select

        ' Blank and "0" both count as "not given" and produce neither a lookup nor an error.
        If sSourceField.Trim <> "" And sSourceField.Trim <> "0" Then

            ' A result of 0 is treated as an unknown code. The untrimmed field text is what gets
            ' passed to the lookup.
            iBirdBaseID = Application.NetObjects.BirdBaseMapping.Get_ID_BStatus_1(sSourceField)
            If iBirdBaseID = 0 Then
                ' Recorded with False as third argument, as in every error of this method, whereas
                ' ReadLine_Daten passes True. The second argument carries the raw text for the
                ' report.
                AddError("Keine gültige Angabe für BStatus_1 vorhanden.",
                         "BStatus_1: " & sSourceField,
                         False,
                         "")
                bReturn = bReturn And bReturn_Inner
            Else
                oBeobachtung.ID_BStatus_1 = iBirdBaseID
            End If

        End If

        'BStatus_2
        sSourceField = ""
        ' BStatus_2 is the only status code also read from recovery layouts: column 47 for
        ' BeriHidd_Wiederfunde and 45 for BeriHidd_4_Wiederfunde.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sSourceField = GetLineText(sLine, 47, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sSourceField = GetLineText(sLine, 45, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sSourceField = GetLineText(sLine, 49, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sSourceField = GetLineText(sLine, 49, 1)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sSourceField = GetLineText(sLine, 41, 1)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sSourceField = GetLineText(sLine, 41, 1)
        End Select

        If sSourceField.Trim <> "" And sSourceField.Trim <> "0" Then

            iBirdBaseID = Application.NetObjects.BirdBaseMapping.Get_ID_BStatus_2(sSourceField)
            If iBirdBaseID = 0 Then
                AddError("Keine gültige Angabe für BStatus_2 vorhanden.",
                         "BStatus_2: " & sSourceField,
                         False,
                         "")
                bReturn = bReturn And bReturn_Inner
            Else
                ' EURING_2000_Plus lines get no value here; the Anzahl block at the end of this
                ' method sets ID_BStatus_2 for them instead.
                oBeobachtung.ID_BStatus_2 = iBirdBaseID
            End If

        End If

        'BStatus_3
        sSourceField = ""
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sSourceField = GetLineText(sLine, 50, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sSourceField = GetLineText(sLine, 50, 1)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sSourceField = GetLineText(sLine, 42, 1)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sSourceField = GetLineText(sLine, 42, 1)
        End Select

        If sSourceField.Trim <> "" And sSourceField.Trim <> "0" Then

            iBirdBaseID = Application.NetObjects.BirdBaseMapping.Get_ID_BStatus_3(sSourceField)
            If iBirdBaseID = 0 Then
                AddError("Keine gültige Angabe für BStatus_3 vorhanden.",
                         "BStatus_3: " & sSourceField,
                         False,
                         "")
                bReturn = bReturn And bReturn_Inner
            Else
                oBeobachtung.ID_BStatus_3 = iBirdBaseID
            End If

        End If

        'BStatus_4
        sSourceField = ""
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sSourceField = GetLineText(sLine, 51, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sSourceField = GetLineText(sLine, 51, 1)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sSourceField = GetLineText(sLine, 43, 1)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sSourceField = GetLineText(sLine, 43, 1)
        End Select

        If sSourceField.Trim <> "" And sSourceField.Trim <> "0" Then

            iBirdBaseID = Application.NetObjects.BirdBaseMapping.Get_ID_BStatus_4(sSourceField)
            If iBirdBaseID = 0 Then
                AddError("Keine gültige Angabe für BStatus_4 vorhanden.",
                         "BStatus_4: " & sSourceField,
                         False,
                         "")
                bReturn = bReturn And bReturn_Inner
            Else
                oBeobachtung.ID_BStatus_4 = iBirdBaseID
            End If

        End If

        'Fundstatus
        sSourceField = ""
        ' Fundstatus exists only in the three BeriHidd recovery layouts; the DOS layout holds it
        ' at column 65.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sSourceField = GetLineText(sLine, 79, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sSourceField = GetLineText(sLine, 77, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                sSourceField = GetLineText(sLine, 65, 1)
        End Select

        ' Besides blank and "0", the markers "v" (either case, via ToLower) and "+" are skipped
        ' without an error. Example: "V" becomes "v" and is skipped.
        If sSourceField.Trim <> "" And sSourceField.Trim <> "0" And sSourceField.Trim.ToLower <> "v" And sSourceField.Trim.ToLower <> "+" Then

            iBirdBaseID = Application.NetObjects.BirdBaseMapping.Get_ID_Fundstatus(sSourceField)
            If iBirdBaseID = 0 Then
                AddError("Keine gültige Angabe für Fundstatus vorhanden.",
                         "Fundstatus: " & sSourceField,
                         False,
                         "")
                bReturn = bReturn And bReturn_Inner
            Else
                oBeobachtung.ID_Fundstatus = iBirdBaseID
            End If

        End If

        'Fundzustand
        sSourceField = ""
        ' GreifswalderOie_Wiederfunde reads no column and uses the fixed text "403" instead, so
        ' every such line gets the same Fundzustand. The DOS layout reads three characters; the
        ' others read one.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sSourceField = GetLineText(sLine, 80, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sSourceField = GetLineText(sLine, 78, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                sSourceField = GetLineText(sLine, 72, 3)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                ' Dashes are removed, so a "-" placeholder becomes empty and is skipped by the
                ' check below.
                sSourceField = GetLineText(sLine, 77, 1).Replace("-", "")
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sSourceField = "403"

        End Select

        If sSourceField.Trim <> "" And sSourceField.Trim <> "0" Then

            ' EURING codes go through Mapping_Euring. The Greifswalder constant is converted
            ' straight to the ID 403 with no lookup. All other types use BirdBaseMapping.
            Select Case ID_FileType
                Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                    iBirdBaseID = Mapping_Euring.Get_ID_Fundzustand(sSourceField)
                Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                    iBirdBaseID = CType(sSourceField, Integer)
                Case Else
                    iBirdBaseID = Application.NetObjects.BirdBaseMapping.Get_ID_Fundzustand(sSourceField)
            End Select

            If iBirdBaseID = 0 Then
                AddError("Keine gültige Angabe für Fundzustand vorhanden.",
                         "Fundzustand: " & sSourceField,
                         False,
                         "")
                bReturn = bReturn And bReturn_Inner
            Else
                oBeobachtung.ID_Fundzustand = iBirdBaseID
            End If

        End If

        'Fundursache
        sSourceField = ""
        ' Follows the Fundzustand pattern, with the constant "328" used for
        ' GreifswalderOie_Wiederfunde and converted directly to that ID below.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sSourceField = GetLineText(sLine, 81, 2)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sSourceField = GetLineText(sLine, 79, 2)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                ' A two-character EURING field with dashes removed. For example, "--" becomes ""
                ' and is skipped, and "2-" becomes "2" before the lookup.
                sSourceField = GetLineText(sLine, 78, 2).Replace("-", "")
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sSourceField = "328"
            ' These two empty cases leave sSourceField blank, so BeriHidd_4_Beringungen and
            ' XML_Online behave like unlisted types.
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen

            Case clsEnums.eTypeBirdBaseSDF.XML_Online

        End Select

        If sSourceField.Trim <> "" And sSourceField.Trim <> "0" Then

            Select Case ID_FileType
                Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                    iBirdBaseID = Mapping_Euring.Get_ID_Fundursache(sSourceField)
                Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                    iBirdBaseID = CType(sSourceField, Integer)
                Case Else
                    iBirdBaseID = Application.NetObjects.BirdBaseMapping.Get_ID_Fundursache(sSourceField)
            End Select

            If iBirdBaseID = 0 Then
                AddError("Keine gültige Angabe für Fundursache vorhanden.",
                         "Fundursache: " & sSourceField,
                         False,
                         "")
                bReturn = bReturn And bReturn_Inner
            Else
                oBeobachtung.ID_Fundursache = iBirdBaseID
            End If

        End If

        'Programm
        sSourceField = ""
        ' A three-character origin code, read at a different column in each BeriHidd and
        ' Greifswalder layout.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sSourceField = GetLineText(sLine, 160, 3)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sSourceField = GetLineText(sLine, 185, 3)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sSourceField = GetLineText(sLine, 168, 3)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sSourceField = GetLineText(sLine, 195, 3)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sSourceField = GetLineText(sLine, 156, 3)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sSourceField = GetLineText(sLine, 156, 3)

        End Select

        ' Unlike the code fields above, "0" is not excluded here. Any non-blank text, including
        ' "000", is sent to the lookup.
        If sSourceField.Trim <> "" Then

            Dim sOrganisation As String

            ' Mapping_BirdBase returns a GUID string rather than an integer ID. An empty or
            ' whitespace-only result counts as not found and is reported.
            sOrganisation = Mapping_BirdBase.Get_GUID_Herkunft(sSourceField)
            If sOrganisation.Trim = "" Then
                AddError("Keine gültige Angabe für Programm/Herkunft vorhanden.",
                         "Programm/Herkunft: " & sSourceField,
                         False,
                         "")
                bReturn = bReturn And bReturn_Inner
            Else
                oBeobachtung.GUID_Herkunft = sOrganisation
            End If

        End If

        'Anzahl
        sSourceField = ""
        ' Anzahl is read only from EURING_2000_Plus lines: two characters at column 39.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                sSourceField = GetLineText(sLine, 39, 2)
        End Select

        ' IsNumber guards the CInt below. A blank or non-numeric value leaves ID_BStatus_2
        ' unchanged and records no error.
        If sSourceField.Trim <> "" And IsNumber(sSourceField) Then

            ' Overwrites ID_BStatus_2 from the count. 0 sets it to 0, 1 to 7 map in sequence to
            ' 445 to 451, and any other number maps to 452. For example, "03" gives CInt 3 and
            ' then 447, and "12" gives 452. Because this block runs last, its value wins.
            Select Case CInt(sSourceField)
                Case 0
                    oBeobachtung.ID_BStatus_2 = 0
                Case 1
                    oBeobachtung.ID_BStatus_2 = 445
                Case 2
                    oBeobachtung.ID_BStatus_2 = 446
                Case 3
                    oBeobachtung.ID_BStatus_2 = 447
                Case 4
                    oBeobachtung.ID_BStatus_2 = 448
                Case 5
                    oBeobachtung.ID_BStatus_2 = 449
                Case 6
                    oBeobachtung.ID_BStatus_2 = 450
                Case 7
                    oBeobachtung.ID_BStatus_2 = 451
                Case Else
                    oBeobachtung.ID_BStatus_2 = 452
            End Select

        End If

        ' Assigning to the function name sets the return value. It is True only if no error branch
        ' ran.
        ReadLine_Status = bReturn

    End Function

    ''' <summary>
    ''' Fills sex, age, brood number, three measurements and Code_Beringer_SDF from one line, using
    ''' the same blank-skip and result-accumulation scheme as ReadLine_Status. Errors here pass True
    ''' as AddError's third argument. Numeric fields are checked with IsNumber instead of a mapping.
    ''' </summary>
    Private Function ReadLine_Daten(sLine As String, ByRef oBeobachtung As clsBirdBaseBeobachtung, ID_FileType As clsEnums.eTypeBirdBaseSDF) As Boolean
        Dim bReturn As Boolean = False
        Dim bReturn_Inner As Boolean
        Dim sSourceField As String

        bReturn = True

        Dim oArtData_Biometric As clsArtDataBiometric = Application.NetObjects.ArtData.ArtDataBiometric(oBeobachtung.ID_Art)

        'Geschlecht
        sSourceField = ""
        ' One character per layout; the column varies by file type, with EURING_2000_Plus at
        ' column 34.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sSourceField = GetLineText(sLine, 42, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sSourceField = GetLineText(sLine, 40, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sSourceField = GetLineText(sLine, 21, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sSourceField = GetLineText(sLine, 21, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                sSourceField = GetLineText(sLine, 39, 1)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sSourceField = GetLineText(sLine, 21, 1)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sSourceField = GetLineText(sLine, 21, 1)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                sSourceField = GetLineText(sLine, 34, 1)
        End Select

        ' Only blank is skipped here; unlike the status codes, "0" is passed on to the mapping.
        If sSourceField.Trim <> "" Then

            ' Both lookups return the eGeschlecht enum, and a value of 0 is treated as an unknown
            ' code.
            Dim eGeschlecht As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eGeschlecht
            Select Case ID_FileType
                Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                    eGeschlecht = Mapping_Euring.Get_ID_Geschlecht(sSourceField.Trim)
                Case Else
                    eGeschlecht = Application.NetObjects.BirdBaseMapping.Get_ID_Geschlecht(sSourceField.Trim)
            End Select

            If eGeschlecht = 0 Then
                AddError("Keine gültige Angabe für Geschlecht vorhanden.",
                         "Geschlecht: " & sSourceField.Trim,
                         True,
                         "")
                bReturn = bReturn And bReturn_Inner
            Else
                oBeobachtung.ID_Geschlecht = eGeschlecht
            End If

        End If

        'Alter
        sSourceField = ""
        ' Age is four characters in the BeriHidd and Greifswalder layouts but a single character
        ' in EURING_2000_Plus. Either way it is passed trimmed to the mapping.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sSourceField = GetLineText(sLine, 43, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sSourceField = GetLineText(sLine, 41, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sSourceField = GetLineText(sLine, 22, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sSourceField = GetLineText(sLine, 22, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                sSourceField = GetLineText(sLine, 40, 4)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sSourceField = GetLineText(sLine, 22, 4)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sSourceField = GetLineText(sLine, 22, 4)
            Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                sSourceField = GetLineText(sLine, 36, 1)
        End Select

        If sSourceField.Trim <> "" Then

            Dim lBirdBaseID As Integer
            Select Case ID_FileType
                Case clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus
                    lBirdBaseID = Mapping_Euring.Get_ID_Alter(sSourceField.Trim)
                Case Else
                    lBirdBaseID = Application.NetObjects.BirdBaseMapping.Get_ID_Alter(sSourceField.Trim)
            End Select

            If lBirdBaseID = 0 Then
                AddError("Keine gültige Angabe für Alter vorhanden.",
                         "Alter: " & sSourceField.Trim,
                         True,
                         "")
                bReturn = bReturn And bReturn_Inner
            Else
                oBeobachtung.ID_Alter = lBirdBaseID
            End If

        End If

        'Brutnummer
        sSourceField = ""
        ' Brutnummer is read only from the Beringungen layouts, the Greifswalder recovery layout
        ' and the DOS layout, one character each.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sSourceField = GetLineText(sLine, 26, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sSourceField = GetLineText(sLine, 26, 1)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                sSourceField = GetLineText(sLine, 44, 1)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sSourceField = GetLineText(sLine, 26, 1)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sSourceField = GetLineText(sLine, 26, 1)
        End Select

        ' Only a numeric value is stored. Other text is dropped without an error and does not
        ' affect the return value. For example, " 2" trims to "2" and gives Brutnummer 2.
        If IsNumber(sSourceField.Trim) Then
            oBeobachtung.Brutnummer = CInt(sSourceField.Trim)
        End If

        'Teilfederlaenge
        sSourceField = ""
        ' Five characters in the BeriHidd layouts; three in the DOS and Greifswalder layouts.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sSourceField = GetLineText(sLine, 48, 5)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sSourceField = GetLineText(sLine, 46, 5)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sSourceField = GetLineText(sLine, 27, 5)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sSourceField = GetLineText(sLine, 27, 5)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                sSourceField = GetLineText(sLine, 45, 3)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sSourceField = GetLineText(sLine, 27, 3)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sSourceField = GetLineText(sLine, 27, 3)
        End Select

        If sSourceField.Trim <> "" Then

            ' Non-numeric text is an error. A numeric value that parses to zero or less is not
            ' stored but raises no error.
            If Not IsNumber(sSourceField) Then
                AddError("Keine gültige Angabe für Teilfederlänge vorhanden.",
                         "Teilfederlänge: " & sSourceField.Trim,
                         True,
                         "")
                bReturn = bReturn And bReturn_Inner
            Else

                ' Dots are replaced by commas before CDbl_DE, so "12.5" and "12,5" reach it in the
                ' same comma form. Only a value above 0 is stored, so "00000" leaves
                ' Teilfederlaenge unchanged.
                Dim dBirdBaseValue As Double = CDbl_DE(sSourceField.Replace(".", ","))
                If dBirdBaseValue > 0 Then
                    oBeobachtung.Teilfederlaenge = dBirdBaseValue
                End If

            End If

        End If

        'Fluegellaenge
        sSourceField = ""
        ' Flügellänge has a column only in the four BeriHidd layouts; DOS and Greifswalder lines
        ' never set it.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sSourceField = GetLineText(sLine, 53, 5)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sSourceField = GetLineText(sLine, 51, 5)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sSourceField = GetLineText(sLine, 32, 5)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sSourceField = GetLineText(sLine, 32, 5)
        End Select

        If sSourceField.Trim <> "" Then

            If Not IsNumber(sSourceField) Then
                AddError("Keine gültige Angabe für Flügellänge vorhanden.",
                         "Flügellänge: " & sSourceField.Trim,
                         True,
                         "")
                bReturn = bReturn And bReturn_Inner
            Else

                Dim dBirdBaseValue As Double = CDbl_DE(sSourceField.Replace(".", ","))
                If dBirdBaseValue > 0 Then
                    oBeobachtung.Fluegellaenge = dBirdBaseValue
                End If

            End If

        End If

        'Gewicht
        sSourceField = ""
        ' Seven characters in the BeriHidd layouts, five in DOS and six in the Greifswalder
        ' layouts.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sSourceField = GetLineText(sLine, 58, 7)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sSourceField = GetLineText(sLine, 56, 7)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sSourceField = GetLineText(sLine, 37, 7)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sSourceField = GetLineText(sLine, 37, 7)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde_DOS
                sSourceField = GetLineText(sLine, 48, 5)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sSourceField = GetLineText(sLine, 30, 6)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sSourceField = GetLineText(sLine, 30, 6)
        End Select

        If sSourceField.Trim <> "" Then

            If Not IsNumber(sSourceField) Then
                AddError("Keine gültige Angabe für Gewicht vorhanden.",
                         "Gewicht: " & sSourceField.Trim,
                         True,
                         "")
                bReturn = bReturn And bReturn_Inner
            Else

                Dim dBirdBaseValue As Double = CDbl_DE(sSourceField.Replace(".", ","))
                ' For the Greifswalder Oie layouts the parsed number is divided by 10 before
                ' storing. For example, "   235" gives 235, which becomes 23.5. Other layouts
                ' store the value as parsed.
                Select Case ID_FileType
                    Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen,
                           clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                        dBirdBaseValue = dBirdBaseValue / 10
                End Select
                ' The positive check comes after the scaling, so a zero weight is never stored in
                ' any layout.
                If dBirdBaseValue > 0 Then
                    oBeobachtung.Gewicht = dBirdBaseValue
                End If

            End If

        End If

        'Code Beringer
        sSourceField = ""
        ' Four characters, read at a column that differs per layout.
        Select Case ID_FileType
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde
                sSourceField = GetLineText(sLine, 163, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde
                sSourceField = GetLineText(sLine, 188, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen
                sSourceField = GetLineText(sLine, 180, 4)
            Case clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen
                sSourceField = GetLineText(sLine, 190, 4)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Beringungen
                sSourceField = GetLineText(sLine, 168, 4)
            Case clsEnums.eTypeBirdBaseSDF.GreifswalderOie_Wiederfunde
                sSourceField = GetLineText(sLine, 168, 4)
        End Select

        ' Stored trimmed as plain text with no mapping or validation, so this field never causes
        ' an error.
        If sSourceField.Trim <> "" Then
            oBeobachtung.Code_Beringer_SDF = sSourceField.Trim
        End If

        ' True only if none of the Geschlecht, Alter or measurement error branches ran.
        ReadLine_Daten = bReturn

    End Function

#End Region

End Class

''' <summary>
''' Plain data holder for one converter message: the text, a Boolean flag defaulting to True, a
''' remark and a reference number. The string properties start as empty strings rather than Nothing.
''' </summary>
Public Class clsConverter_Error

#Region "Properties"

    Property Message As String = ""
    Property IsHinweis As Boolean = True
    Property Bemerkung As String = ""
    Property ReferenzNummer As String = ""

#End Region

End Class
