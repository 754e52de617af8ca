''' <summary>
''' The image lists the component holds; GetImageList returns the list of a type.
''' </summary>
Public Enum eImageListType As Integer
    imlIcons = 0
    imlGMP32 = 1
    imlIconsShadow = 2
End Enum

''' <summary>
''' Positions in imlIcons32 (the key set in InitializeComponent is given behind each member).
''' </summary>
Public Enum eIcons As Integer
    clipboard = 0
End Enum

''' <summary>
''' Positions in imlGMP32.
''' </summary>
Public Enum eGMP32 As Integer
    atom = 0
End Enum

''' <summary>
''' Positions in imlIcons32Shadow.
''' </summary>
Public Enum eIconsShadow As Integer
    BatBase = 0                     ' BatBaseNewTransparent.ico
    Proxy = 4                       ' Cloud 32.png
    Datenbank = 6                   ' data_information.png
    Fundpunktverortunganzeige = 10  ' earth_location.png
    Eingabefelder = 15              ' form_blue.png
    Pflichtfelder = 16              ' form_blue_edit.png
    Info = 18                       ' information2.png
    Tabellen = 26                   ' TableDrawTable.png
    Benutzer = 29                   ' users.png
    Datenbankbenutzer = 32          ' users3_preferences.png
    Kartenansicht = 33              ' window_earth.png
    Erweiterung = 40                ' cubes.png
    Dateispeichern = 41             ' export_32.png
    Settings = 43                   ' gear.png
    Ordneriffnen = 45               ' cabinet_open.png
    Ansicht = 46                    ' view.png
End Enum
