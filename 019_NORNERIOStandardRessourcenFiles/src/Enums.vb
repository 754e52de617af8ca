' Enumerations give the numeric picture ids and sizes that clsRessourcen turns into resource
' names, plus Description texts that GetEnumDescription returns for display. A find-point id is
' the colour base, plus 50 without gradient, plus the size value, looked up as "_" and the number.
' Several members share a value with another member.
Imports System.ComponentModel

Public Enum eFundpunkte
    ''' <summary>
    ''' Bases are 100 apart, so the +50 and a size offset of up to 10 never reach the next colour.
    ''' For example, Zeitraum_1 at Size_16 without gradient gives 1601 + 50 + 4, which is resource
    ''' "_1655".
    ''' </summary>
    <Description("Blau (dunkel)")> A_Dark_Blue = 1001
    <Description("Blau (hell)")> B_Light_Blue = 1101
    <Description("Grau (dunkel)")> C_Dark_Grey = 1301
    <Description("Grau (hell)")> D_Light_Grey = 1801
    <Description("Grün")> E_Dark_Green = 1401
    <Description("Orange")> F_Dark_Orange = 1501
    <Description("Rot (dunkel)")> G_Dark_Red = 1601
    <Description("Rot (hell)")> H_Light_Red = 1901
    <Description("Sachsen-Grün")> I_Sachsen_Green = 2001
    <Description("Schwarz")> J_Black = 1201
    <Description("Violett")> K_Dark_Violett = 1701
    <Description("unbestimmt")> Unbestimmt = 0
    ''' <summary>
    ''' These are aliases of the colour members above. Keep each alias's description equal to its
    ''' twin's, because ToString may pick either name and GetEnumDescription reads the description
    ''' of that name.
    ''' </summary>
    <Description("Grau (dunkel)")> Fundpunkt_unbestimmt = 1301
    <Description("Grau (hell)")> Zeitraum_0 = 1801
    <Description("Rot (dunkel)")> Zeitraum_1 = 1601
    <Description("Orange")> Zeitraum_2 = 1501
    <Description("Grün")> Zeitraum_3 = 1401
    <Description("Blau (dunkel)")> Zeitraum_4 = 1001
    <Description("Gelber Stern")> GelberStern = 3001
    <Description("Roter Stern")> RoterStern = 3101
    <Description("Blauer Stern")> BlauerStern = 3201
    <Description("Graue Raute")> GraueRaute = 3301
    <Description("Gelber Punkt")> GelberPunkt = 3401
End Enum

Public Enum eFundpunkteSize
    ''' <summary>
    ''' The value is both an offset added to the picture id and an index into Pixel's table of 8 to
    ''' 36 pixels, so the order 0 to 10 must stay. The tortendiagramm id multiplies it by 6.
    ''' </summary>
    <Description("8 Pixel")> Size_8 = 0
    <Description("10 Pixel")> Size_10 = 1
    <Description("12 Pixel")> Size_12 = 2
    <Description("14 Pixel")> Size_14 = 3
    <Description("16 Pixel")> Size_16 = 4
    <Description("18 Pixel")> Size_18 = 5
    <Description("20 Pixel")> Size_20 = 6
    <Description("24 Pixel")> Size_24 = 7
    <Description("28 Pixel")> Size_28 = 8
    <Description("32 Pixel")> Size_32 = 9
    <Description("36 Pixel")> Size_36 = 10
    ''' <summary>
    ''' Adds -1 to the id; a blank picture then gets Pixel's default of 16.
    ''' </summary>
    <Description("unbestimmt")> unbestimmt = -1
    <Description("10 Pixel")> Wert1 = 1
    <Description("12 Pixel")> Wert2 = 2
    <Description("14 Pixel")> Wert3 = 3
    <Description("16 Pixel")> Wert4 = 4
    <Description("18 Pixel")> Wert5 = 5
    <Description("24 Pixel")> Wert7 = 7
    <Description("28 Pixel")> Wert8 = 8
    <Description("32 Pixel")> Wert9 = 9
End Enum

Public Enum eIcons
    ''' <summary>
    ''' Each value is looked up as "_" plus the number, such as "_4001".
    ''' </summary>
    information = 4001
    information2 = 4002
    printer = 4003
    document_view = 4004
    Biberrevier_benutzte_Sasse = 4005
    Biberrevier_einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_besetzt = 4011
    Biberrevier_einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_unbesetzt = 4010
    Biberrevier_mit_Reisig_abgedeckter_Erdbau_besetzt = 4009
    Biberrevier_mit_Reisig_abgedeckter_Erdbau_unbesetzt = 4008
    Biberrevier_frei_im_Wasser_stehende_Burg_besetzt = 4007
    Biberrevier_frei_im_Wasser_stehende_Burg_unbesetzt = 4006
    Biberrevier_Fraßplatz_am_Ufer = 4012
    Biberrevier_Schnittplatz_gefällter_Gehölze = 4013
    Biberrevier_Markierungsstelle = 4014
    Biberrevier_Biberdamm = 4017
    Maps = 4015
    Maps_Gray = 4016
    Karte_PMF = 4018
    Picture = 4019
    PictureWithSpace = 4020
    Warning = 4021
    FFH_A = 4022
    FFH_B = 4023
    FFH_C = 4024
    Three_Points = 4025
    Biberrevier_Bau_besetzt = 4026
    Biberrevier_Bau_unbesetzt = 4027
    Eye = 4028
    Globus64 = 10663
End Enum
