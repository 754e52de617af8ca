''' <summary>
''' Holds numeric identifiers for a ribbon group (101) and its menu functions, numbered
''' consecutively from 1001 to 1010; values must stay unique so each maps back to one entry.
''' </summary>
Public Class clsEnums
    Enum eMenuConstants
        'Aufbau von oben wie Ribbon

        cRibbon_Group_Updates = 101
        'Untergeordnet
        cMenu_Functions_StartDownload = 1001
        cMenu_Functions_StopDownload = 1002
        cMenu_Functions_OpenFolder = 1003
        cMenu_Functions_Setup = 1004
        cMenu_Functions_DeleteTempFile = 1005
        cMenu_Functions_Quit = 1006
        cMenu_Functions_Start = 1007
        cMenu_Functions_Cancel = 1008
        cMenu_Functions_Restore = 1009
        cMenu_Functions_Exit = 1010
    End Enum


End Class
