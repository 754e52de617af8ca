''' <summary>
''' Colours of the find-point pictures. The value only names the colour; GetColorIndex turns it
''' into the start of its block of 11 sizes in imlFundpunkte_Verlauf / _OhneVerlauf.
''' </summary>
Public Enum eFundpunkte As Integer
    Black = 0
    Dark_Blue = 1
    Dark_Grey = 2
    Dark_Green = 3
    Dark_Orange = 4
    Dark_Red = 5
    Dark_Violett = 6
    Light_Blue = 7
    Light_Grey = 8
    Light_Red = 9
    Sachsen_Green = 10
End Enum

''' <summary>
''' The image lists the component holds; GetImageList returns the list of a type.
''' </summary>
Public Enum eImageListType As Integer
    imlMultiBaseCSIcons = 0
    imlIcons = 1
    imlMimeTypesIcons = 2
    imlNavigationIcons = 3
    imlGMPIcons = 4
    imlFundpunkte = 5
    imlFundpunkte_OhneVerlauf = 6
    imlFundpunkte_Tortendiagramme = 7
End Enum

''' <summary>
''' Positions in imlIcons (the key set in InitializeComponent is given behind each member).
''' </summary>
Public Enum eIcons As Integer
    Key = 49                ' Key.ico
    Search = 62             ' search.ico
    Speichern = 61          ' Save.ico
    Cancel = 92             ' button_cancel.png
    Details = 93            ' documentinfo.png
    Add = 95                ' edit_add.png
    CreateNewItem = 95      ' edit_add.png
    RemoveItem = 96         ' edit_remove.png
    Datei_neu = 99          ' filenew.png
    Öffnen = 100            ' fileopen.png
    User = 107              ' user1.png
    Benutzer = 107          ' user1.png
    LicenseKey = 108        ' key1.png
    File = 117              ' document.png
    Folder = 121            ' folder.png
    View = 126              ' document_view.png
    [Error] = 127           ' error.png
    del_error = 127         ' error.png
    InformationHS16 = 129   ' information.png
    del_information = 129   ' information.png
    Hazard = 134            ' sign_warning.png
    del_alert = 134         ' sign_warning.png
    Clipboard = 138         ' clipboard.png
    lamp_on = 143           ' lightbulb_on.png
    Group = 156             ' businesspeople.png
    Copy = 164              ' copy.png
    Earth = 203             ' earth.png
    Zoom = 216              ' zoom_in.png
    kz9_VergrößernPerSymbol = 294   ' Lupe_ZoomIn.ico
    kz11_VerkleinerPerSymbol = 295  ' Lupe_ZoomOut.ico
End Enum

''' <summary>
''' Positions in imlGMP16.
''' </summary>
Public Enum eGMP16Icons As Integer
    id_card_add_big = 104           ' id_card_add.png
    id_card_preferences_big = 107   ' id_card_preferences.png
End Enum

''' <summary>
''' Positions in imlMultiBaseCSIcons. The find-point icons NN sit at 9 + NN (Tatze1 .. BatBase).
''' </summary>
Public Enum eMultiBaseCSIcons As Integer
    Pflanzen = 6
    mFundpunkteIcon01 = 10  ' Tatze1
    mFundpunkteIcon04 = 13  ' Tatze4
    mFundpunkteIcon05 = 14  ' Map
    mFundpunkteIcon06 = 15  ' Fadenkreuz
    mFundpunkteIcon08 = 17  ' KreuzRot2
    mFundpunkteIcon09 = 18  ' Teufel
    mFundpunkteIcon10 = 19  ' BatBase_Braun
    mFundpunkteIcon11 = 20  ' BatBase
    frueherer_termin = 1001  ' not in imlMultiBaseCSIcons (72 pictures): GetImage gives no picture
End Enum

''' <summary>
''' Positions in imlNavigation.
''' </summary>
Public Enum eNavigationIcons As Integer
    First = 0
    Previous = 1
    [Next] = 2
    Last = 3
End Enum

''' <summary>
''' Positions in imlMimeTypes16; GetMimeIndex maps a file extension to one of them.
''' </summary>
Public Enum eMimeTypesIcons As Integer
    icoDefault = 0
    icoDoc = 1
    icoDocx = 2
    icoXls = 3
    icoXlsx = 4
    icoPdf = 5
    icoReal = 6
    icoHtml_2 = 7
    icoAbr = 8
    ico3gp = 9
    icoGif = 12
    icoIni = 14
    icoJpg = 15
    icoKml = 16
    icoMdb = 17
    icoMov = 18
    icoMp3 = 19
    icoMpg = 20
    icoMsi = 21
    icoMwd = 22
    icoMxd = 23
    icoMxt = 24
    icoNef = 25
    icoPps = 26
    icoPpt = 27
    icoPsd = 28
    icoPst = 29
    icoRar = 30
    icoReg = 31
    icoSql = 33
    icoTif = 34
    icoTxt = 35
    icoWmf = 36
    icoXML = 37
    icoXsl = 38
    icoZip = 39
    icoAde = 40
    icoAdp = 41
    icoApr = 42     ' ArcView16.ico
    icoAvi = 43
    icoBat = 44
    icobmp = 45
    icoEml = 46     ' Brief16_256.ico
    icoChm = 47
    icoCls = 48
    icodbf = 49
    icoDll = 50
    icoDsn = 51
    icoDwg = 52
    icoDxf = 53
    icoHlp = 56     ' Help.ico
    icoMde = 59
    icoMdl = 60
    icoMht = 61
    icoMsi2 = 62    ' msi.ico
    icoSid = 64
    icoTtf = 65
    icoFolder = 66  ' folder_closed.png
End Enum
