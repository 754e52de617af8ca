' Declares integer-backed enumerations for pie-chart fill levels and colours, file-extension
' icons, and 32- and 64-pixel icons, each member with an explicit value. The numeric bands are
' kept apart: eIcons32 lies in 3001–3710, eTortendiagrammColor uses 5001 and 6001, and eIcons64
' starts at 8001, so an Integer from one band does not collide with another. eTortendiagramm,
' eTortendiagrammColor and eMimeTypeIcons attach text through DescriptionAttribute from
' System.ComponentModel, and that text can only be read by reflection on the member's field.
' eIcons32 and eIcons64 carry no attributes, so their member names are the only text they hold.
#Region "Imports"

Imports System.ComponentModel

#End Region ' Imports

''' <summary>
''' Values are set explicitly rather than by position, so members can be reordered without effect.
''' Changing a number changes the value every consumer receives.
''' </summary>
Public Enum eTortendiagrammColor As Integer

#Region "Methods"

	''' <summary>
	''' Reading the Description needs reflection on the field; the enum value itself carries only
	''' the number 5001.
	''' </summary>
	<Description("Schwarz")>
	Black = 5001

	''' <summary>
	''' The value jumps by 1000 from Black, so 6001 stays clear of both the eIcons32 band and the
	''' eIcons64 band that starts at 8001.
	''' </summary>
	<Description("Dunkel-Blau")>
	Dark_Blue = 6001

#End Region ' Methods

	''' <summary>
	''' Neutral shares 5001 with Black, so the two compare equal and a stored 5001 cannot show which
	''' name was chosen. Enum.ToString or Enum.GetName for 5001 may return either name, so a
	''' Description lookup that goes through the value's name can yield Schwarz rather than Neutral.
	''' </summary>
	<Description("Neutral")> Neutral = 5001
End Enum

''' <summary>
''' Members run from 0 to 5 with no gaps, so a cast from any Integer in that range gives a named
''' member; values outside it give an unnamed one.
''' </summary>
Public Enum eTortendiagramm As Integer

#Region "Methods"

	''' <summary>
	''' Each Prozent member maps to its fill percentage as value * 25, so Prozent_75 = 3 gives 75.
	''' Prozent_00 = 0 is also the default of any unset variable of this type, so an unassigned
	''' field reads as an empty pie rather than as "keine Angabe".
	''' </summary>
	<Description("0% Füllung")>
	Prozent_00 = 0

	''' <summary>
	''' Traced through the quarter rule: 1 * 25 = 25.
	''' </summary>
	<Description("25% Füllung")>
	Prozent_25 = 1

	''' <summary>
	''' The values stay contiguous, so value + 1 steps to the next quarter, here from 50 to 75.
	''' </summary>
	<Description("50% Füllung")>
	Prozent_50 = 2

	<Description("75% Füllung")>
	Prozent_75 = 3

	''' <summary>
	''' This is the top fill level; adding 1 here reaches Cross rather than a fuller pie, so a
	''' stepping loop must stop at 4.
	''' </summary>
	<Description("100% Füllung")>
	Prozent_100 = 4

	''' <summary>
	''' Cross breaks the quarter-step pattern of the other members. 5 * 25 would be 125%, so code
	''' that derives a percentage from the value must test for Cross first.
	''' </summary>
	<Description("keine Angabe")>
	Cross = 5

#End Region ' Methods

End Enum

''' <summary>
''' Each Description holds the file extension in lower case without a leading dot, matching the
''' member name. No member has the value 0, so the default value of a variable of this type is not a
''' named extension.
''' </summary>
Public Enum eMimeTypeIcons As Integer

#Region "Methods"

	''' <summary>
	''' The first run holds values 1 to 21 and rises by one per line, so within it a member's value
	''' is its position in the run.
	''' </summary>
	<Description("jpg")>
	jpg = 1

	<Description("png")>
	png = 2

	<Description("tif")>
	tif = 3

	<Description("gif")>
	gif = 4

	<Description("bmp")>
	bmp = 5

	''' <summary>
	''' doc, docx and dot are separate members, so an extension has to be matched as a whole; a
	''' prefix test on doc would also match docx.
	''' </summary>
	<Description("doc")>
	doc = 6

	<Description("docx")>
	docx = 7

	<Description("xls")>
	xls = 8

	<Description("xlsx")>
	xlsx = 9

	<Description("zip")>
	zip = 10

	<Description("pdf")>
	pdf = 11

	<Description("mdb")>
	mdb = 12

	<Description("mp3")>
	mp3 = 13

	<Description("mpg")>
	mpg = 14

	<Description("pps")>
	pps = 15

	<Description("ppt")>
	ppt = 16

	<Description("rar")>
	rar = 17

	<Description("sql")>
	sql = 18

	<Description("dbf")>
	dbf = 19

	<Description("kml")>
	kml = 20

	<Description("xml")>
	xml = 21

	''' <summary>
	''' The value 22 is not assigned, so the numbering jumps from xml = 21 to abr = 23. An Integer
	''' cast from 22 yields a value with no member name and no Description.
	''' </summary>
	<Description("abr")>
	abr = 23

	''' <summary>
	''' The second run, from abr = 23 to msg = 67, holds 45 members and has no further gaps.
	''' </summary>
	<Description("ac3")>
	ac3 = 24

	<Description("ade")>
	ade = 25

	<Description("adp")>
	adp = 26

	<Description("aif")>
	aif = 27

	<Description("avi")>
	avi = 28

	<Description("bat")>
	bat = 29

	<Description("cab")>
	cab = 30

	<Description("chm")>
	chm = 31

	<Description("cls")>
	cls = 32

	<Description("cov")>
	cov = 33

	<Description("dll")>
	dll = 34

	<Description("dot")>
	dot = 35

	<Description("dsn")>
	dsn = 36

	<Description("dwg")>
	dwg = 37

	<Description("dxf")>
	dxf = 38

	<Description("fon")>
	fon = 39

	<Description("hlp")>
	hlp = 40

	<Description("htm")>
	htm = 41

	<Description("html")>
	html = 42

	<Description("ini")>
	ini = 43

	<Description("mde")>
	mde = 44

	<Description("mdl")>
	mdl = 45

	<Description("mht")>
	mht = 46

	<Description("mov")>
	mov = 47

	<Description("mp4")>
	mp4 = 48

	<Description("msi")>
	msi = 49

	<Description("mwd")>
	mwd = 50

	<Description("mxd")>
	mxd = 51

	<Description("mxt")>
	mxt = 52

	<Description("nef")>
	nef = 53

	<Description("pot")>
	pot = 54

	<Description("psd")>
	psd = 55

	<Description("pst")>
	pst = 56

	<Description("reg")>
	reg = 57

	''' <summary>
	''' Descriptions are not all three letters long: rm has two, while html and setup have more, so
	''' code must not assume a fixed extension length.
	''' </summary>
	<Description("rm")>
	rm = 58

	<Description("sdf")>
	sdf = 59

	''' <summary>
	''' setup is stored like the other extensions, so text compared against it must be the whole
	''' word.
	''' </summary>
	<Description("setup")>
	setup = 60

	<Description("sid")>
	sid = 61

	<Description("txt")>
	txt = 62

	<Description("ttf")>
	ttf = 63

	<Description("wav")>
	wav = 64

	<Description("wmf")>
	wmf = 65

	<Description("xlt")>
	xlt = 66

	''' <summary>
	''' msg closes the enum at 67. A new extension can take 68 or the free value 22, but must not
	''' reuse a number already in use, or two names would share it.
	''' </summary>
	<Description("msg")>
	msg = 67

#End Region ' Methods

End Enum

''' <summary>
''' Members carry no Description attribute, so a description lookup finds none and the member name
''' is the only readable text. All values lie between 3001 and 3710, so they do not overlap
''' eTortendiagrammColor or eIcons64.
''' </summary>
Public Enum eIcons32 As Integer

	''' <summary>
	''' The band opens at 3001, and values then rise by one per line up to FilterSQL = 3151.
	''' </summary>
	Bookmark_blue = 3001
	Bookmark_blue_delete = 3002
	Bookmark_blue_down = 3003
	Bookmark_blue_up = 3004
	Cubes = 3005
	View = 3006
	Cabinet = 3007
	Cabinet_open = 3008
	Cabinet_view = 3009
	Check = 3010
	Checkbox = 3011
	Checkbox_unchecked = 3012
	Data_Information = 3013
	Data_OK = 3014
	Data_Scroll = 3015
	Data_Copy = 3016
	Data_Replace = 3017
	Compress = 3018
	Access = 3019
	Access_Vorlage = 3020
	Adobe = 3021
	BatBase_Auswertung = 3022
	Excel_Import_BatBase = 3023
	Excel = 3024
	Excel_Vorlage = 3025
	Excel_Export = 3026
	Deutschland = 3027
	Diagramm_Saeulen = 3028
	Euring = 3029
	Filter = 3030
	FilterAssistent_1 = 3031
	FilterAssistent_2 = 3032
	FilterAssistent_BatBase = 3033
	FilterDelete_1 = 3034
	FilterDelete_2 = 3035
	Help_1 = 3036
	Information_1 = 3037
	Lock = 3038
	MultiBaseCS = 3039
	Optionen = 3040
	XML = 3041
	Zoom_Minus_1 = 3042
	Zoom_Plus_1 = 3043
	Zoom_Minus_2 = 3044
	Zoom_Plus_2 = 3045
	Diagramm_Torte = 3046
	Earth = 3047
	Earth_Location = 3048
	Earth_Preferences = 3049
	Earth_View = 3050
	Trash = 3051
	GalleryFillColor = 3052
	GalleryGridlinesWidth = 3053
	GalleryInkLineWidth = 3054
	GalleryLineColor = 3055
	FindDialog = 3056
	Magic_Wand_1 = 3057
	Magic_Wand_2 = 3058
	RowDelete = 3059
	TeamViewer = 3060
	Add_Green = 3061
	Add_Blue = 3062
	Book_Blue = 3063
	Bug_Yellow = 3064
	Bug_Yellow_Information = 3065
	Edit_1 = 3066
	Gear_Information = 3067
	Photo_Landscape = 3068
	Scroll = 3069
	Server_To_Client = 3070
	Shield_Error = 3071
	Shield_Warning = 3072
	SQL = 3073
	SQL_OK = 3074
	Paragraph = 3075
	Table_Column_Edit = 3076
	Table_Row_Edit = 3077
	Window_Information = 3078
	''' <summary>
	''' Numbered suffixes do not follow value order. Information_1 is 3037 while Information_2 to
	''' Information_4 are 3079 to 3081, so a suffix says nothing about the number.
	''' </summary>
	Information_2 = 3079
	Information_3 = 3080
	Information_4 = 3081
	Document_Information = 3082
	Document_Plain = 3083
	Document_Plain_New = 3084
	Document_New_2 = 3085
	Edit_2 = 3086
	Edit_3 = 3087
	Cloud = 3088
	Copy_2 = 3089
	Data = 3090
	Export = 3091
	Fit_To_Size = 3092
	Folder_2 = 3093
	Gear = 3094
	Heart_New = 3095
	ID_Card = 3096
	ID_Card_Information = 3097
	ID_Card_OK = 3098
	ID_Card_Preferences = 3099
	ID_Cards = 3100
	Index = 3101
	Index_Add = 3102
	Index_Edit = 3103
	Index_Refresh = 3104
	Index_Up = 3105
	Monitor = 3106
	Server_Client_Exchange = 3107
	Table_Column_Preferences = 3108
	Users = 3109
	Window_Earth = 3110
	Index_View = 3111
	User = 3112
	Diagramm_Save = 3113
	''' <summary>
	''' Copy_1 is 3114 while Copy_2 is 3089, and Edit_1 is 3066 while Edit_2 is 3086. Code must use
	''' the member, not arithmetic on a suffix.
	''' </summary>
	Copy_1 = 3114
	Edit_4 = 3115
	Document_New_1 = 3116
	Save = 3117
	SaveAs = 3118
	Folder_1 = 3119
	PinBoard = 3120
	PropertySheet = 3121
	Refresh = 3122
	Undo = 3123
	Redo = 3124
	Replace = 3125
	DrawTable = 3126
	Table = 3127
	TableBatBase = 3128
	Deutschland_dark = 3129
	Help_2 = 3130
	Printer = 3131
	Delete = 3132
	Cancel = 3133
	Export_KML = 3134
	Flash_Yellow = 3135
	Star_Yellow = 3136
	Form_Blue = 3137
	Form_Blue_Edit = 3138
	BatBase = 3139
	Teufel = 3140
	BirdBase = 3141
	Globe_Blue = 3142
	Globe_Yellow = 3143
	BfN = 3144
	Tree = 3145
	Warning = 3146
	Selection_View = 3147
	Earth_2 = 3148
	FilterForm = 3149
	ChooseForm = 3150
	FilterSQL = 3151
	''' <summary>
	''' The value 3152 is not assigned. Casting 3152 to this enum gives a value with no name, and
	''' Enum.IsDefined returns False for it.
	''' </summary>
	Mail = 3153
	''' <summary>
	''' From Mail = 3153 the values again rise by one per line, up to Biberrevier_benutzte_Sasse =
	''' 3296.
	''' </summary>
	Mail_Information = 3154
	Folder_Document = 3155
	Folder_Error = 3156
	Folder_Information = 3157
	Folder_OK = 3158
	Folder_Warning = 3159
	Data_Into = 3160
	Document_Into = 3161
	Import = 3162
	Import_2 = 3163
	BatBase_Ring_dunkel = 3164
	BatBase_Ring_hell = 3165
	Arrow_Down_Blue = 3166
	Arrow_Left_Blue = 3167
	Arrow_Right_Blue = 3168
	Arrow_Up_Blue = 3169
	Garbage = 3170
	Garbage_Empty = 3171
	Garbage_Error = 3172
	Garbage_Information = 3173
	Garbage_Make_Empty = 3174
	Garbage_OK = 3175
	Garbage_Warning = 3176
	User_2 = 3177
	User_Add = 3178
	User_Delete = 3179
	User_Into = 3180
	User_Monitor = 3181
	Delete_1 = 3182
	Logic_AND = 3183
	Logic_NOT = 3184
	Logic_OR = 3185
	Logic_XOR = 3186
	Pencil = 3187
	Lock_Add = 3188
	Lock_Delete = 3189
	Lock_Error = 3190
	Lock_Information = 3191
	Lock_New = 3192
	Lock_OK = 3193
	Lock_Open = 3194
	Lock_Preferences = 3195
	Lock_Time = 3196
	Lock_View = 3197
	Lock_Warning = 3198
	SavePicture = 3199
	Nav_Right_Green = 3200
	Navigate_Beginning = 3201
	Navigate_End = 3202
	Navigate_Left = 3203
	Navigate_Right = 3204
	Add2 = 3205
	Document_Zoom_Out = 3206
	Document_Zoom_In = 3207
	View_1_1 = 3208
	Zoom_In = 3209
	Zoom_Out = 3210
	Outlook = 3211
	Finish = 3212
	Pencil_Polygon = 3213
	Pencil_Line = 3214
	Pencil_Points = 3215
	Pencil_Rect = 3216
	Certificate = 3217
	Certificate_Gray = 3218
	Word = 3219
	Printer_OK = 3220
	Bug_Yellow_Next = 3221
	Shapefile_New = 3222
	Filterzeile = 3223
	Filterzeile_Delete = 3224
	Naturgucker = 3225
	Webserver = 3226
	Data_New = 3227
	FormYellowEdit = 3228
	FilterShape = 3229
	Mail_OK = 3230
	Mail_Alert = 3231
	Mail_Error = 3232
	Printer_Error = 3233
	Data_Cloud = 3234
	Cloud_Sync = 3235
	Document_Sync = 3236
	Ornitho = 3237
	Close_Box_Red = 3238
	Shutdown_Box_Red = 3239
	DNA = 3240
	Potion_Blue = 3241
	Potion_Green = 3242
	Potion_Red = 3243
	Potion_Yellow = 3244
	House = 3245
	Media_Beginning = 3246
	Media_Eject = 3247
	Media_End = 3248
	Media_Fast_forward = 3249
	Media_Pause = 3250
	Media_Play = 3251
	Media_Play_green = 3252
	Media_Record = 3253
	Media_Rewind = 3254
	Media_Step_back = 3255
	Media_Step_forward = 3256
	Media_Stop = 3257
	Media_Stop_red = 3258
	Box_Software = 3259
	Counter = 3260
	Summe = 3261
	Bullet_Ball_Blue = 3262
	Table_2 = 3263
	Karte_PMF = 3264
	Karte_PMF_Database = 3265
	Karte_PMF_Filter = 3266
	Bing_Maps = 3267
	Here_Maps = 3268
	Note_Add = 3269
	Add_Blue_2019 = 3270
	Certificate_Warning = 3271
	LicenseKey = 3272
	GoogleMarkerGreen = 3273
	PaintBrush = 3274
	Table_Width = 3275
	Edit_1_Achtung = 3276
	FloppyDisk_Blue = 3277
	Gears = 3278
	Otter = 3279
	Map_Cursor = 3280
	Font_Increase = 3281
	Font_Decrease = 3282
	GoogleMarkerRed = 3283
	Document_Check = 3284
	Document_OK = 3285
	List_Bullets = 3286
	List_Numbers = 3287
	Ball_Glass_Blue = 3288
	Ball_Glass_Green = 3289
	Ball_Glass_Yellow = 3290
	Ball_Glass_Grey = 3291
	Ball_Glass_Red = 3292
	Data_Home = 3293
	Data_Certificate = 3294
	Data_Edit = 3295
	Biberrevier_benutzte_Sasse = 3296
	''' <summary>
	''' These six members are declared in descending value order, from 3302 down to 3297. Only the
	''' explicit value counts, so new members go after the highest value in use, not after the last
	''' line.
	''' </summary>
	Biberrevier_einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_besetzt = 3302
	Biberrevier_einfache_Erdröhre_oder_Erdbau_ohne_Reisigabdeckung_unbesetzt = 3301
	Biberrevier_mit_Reisig_abgedeckter_Erdbau_besetzt = 3300
	Biberrevier_mit_Reisig_abgedeckter_Erdbau_unbesetzt = 3299
	Biberrevier_frei_im_Wasser_stehende_Burg_besetzt = 3298
	Biberrevier_frei_im_Wasser_stehende_Burg_unbesetzt = 3297
	''' <summary>
	''' Counting resumes at 3303, after the six reversed members that fill 3297 to 3302.
	''' </summary>
	Biberrevier_Fraßplatz_am_Ufer = 3303
	Biberrevier_Schnittplatz_gefällter_Gehölze = 3304
	Biberrevier_Markierungsstelle = 3305
	Biberrevier_Biberdamm = 3306
	FontDialog = 3307
	Table_Import = 3308
	Table_Import_2 = 3309
	Data_Warning = 3310
	Certificate_Add = 3311
	Certificate_Broken = 3312
	Certificate_Delete = 3313
	Certificate_Edit = 3314
	Certificate_Error = 3315
	Certificate_Information = 3316
	Certificate_New = 3317
	Certificate_OK = 3318
	Certificate_Preferences = 3319
	Certificate_Refresh = 3320
	Certificate_View = 3321
	Server_Client = 3322
	Server_Client2 = 3323
	Server_Edit = 3324
	Server_Network = 3325
	Server_OK = 3326
	Fish = 3327
	AddressBook_Gray = 3328
	AddressBook_Gray_Add = 3329
	AddressBook_Gray_Edit = 3330
	AddressBook_Gray_Search = 3331
	Add_Blue_2019_Error = 3332
	Add_Blue_2019_Forbidden = 3333
	LocationPin = 3334
	PinBlue = 3335
	PinOrange = 3336
	PinRed = 3337
	Document_Plain_Edit = 3338
	DataBase_Oracle = 3339
	DataBase_PostGreSQL = 3340
	DataBase_SQLServer = 3341
	Brush = 3342
	Brush_2 = 3343
	DataTransfer = 3344
	''' <summary>
	''' Each BL member is followed by a _Gray variant at the next value, for example BL_20001 = 3345
	''' and BL_20001_Gray = 3346. In this block the coloured form always has the odd value and the
	''' _Gray form the even one.
	''' </summary>
	BL_20001 = 3345
	BL_20001_Gray = 3346
	BL_20002 = 3347
	BL_20002_Gray = 3348
	BL_20003 = 3349
	BL_20003_Gray = 3350
	BL_20004 = 3351
	BL_20004_Gray = 3352
	BL_20005 = 3353
	BL_20005_Gray = 3354
	BL_20006 = 3355
	BL_20006_Gray = 3356
	BL_20007 = 3357
	BL_20007_Gray = 3358
	BL_20008 = 3359
	BL_20008_Gray = 3360
	BL_20009 = 3361
	BL_20009_Gray = 3362
	BL_20010 = 3363
	BL_20010_Gray = 3364
	BL_20011 = 3365
	BL_20011_Gray = 3366
	BL_20012 = 3367
	BL_20012_Gray = 3368
	BL_20013 = 3369
	BL_20013_Gray = 3370
	BL_20014 = 3371
	BL_20014_Gray = 3372
	BL_20015 = 3373
	BL_20015_Gray = 3374
	BL_20016 = 3375
	BL_20016_Gray = 3376
	BL_20017 = 3377
	BL_20017_Gray = 3378
	''' <summary>
	''' The BL block ends just above with BL_20017_Gray = 3378; its 17 pairs fill 3345 to 3378.
	''' </summary>
	Error_Scroll = 3379
	Error_Window = 3380
	Layer = 3381
	Layer2 = 3382
	Logo_KBS = 3383
	Karte_3 = 3384
	SpatialQuery_Delete = 3385
	SpatialQuery_Edit = 3386
	SpatialQuery_World = 3387
	SpatialQuery_Paste = 3388
	''' <summary>
	''' These two Biberrevier members sit apart from the block at 3297–3306, so grouping by name
	''' prefix does not give a contiguous value range.
	''' </summary>
	Biberrevier_Bau_unbesetzt = 3389
	Biberrevier_Bau_besetzt = 3390
	Bug2 = 3391
	Cochlea = 3392
	Flower_White = 3393
	Mosquito = 3394
	Mushroom = 3395
	Plant = 3396
	Soil = 3397
	Spider2 = 3398
	Tree2 = 3399
	Worm = 3400
	Eye = 3401
	MasterData_MultiBaseCS = 3402
	MasterData_Online = 3403
	DataBase_LocalDB = 3404
	Artenfinder = 3405
	MultiBaseCS_Add = 3406
	Table_View = 3407
	GeoPackage_1 = 3408
	GeoPackage_2 = 3409
	QGis = 3410
	FilterAssistent_BirdBase = 3411
	Pin_Blue = 3412
	Pin_Green = 3413
	Pin_Red = 3414
	Batlas = 3415
	Light_On = 3416
	Light_Off = 3417
	Natura2000 = 3418
	Verschieben_2 = 3419
	Ruler = 3420
	MediaFile = 3421
	Mail_3 = 3422
	PDF = 3423
	DarwinCore = 3424
	RustDesk = 3425
	Gear_New = 3426
	SQLite = 3427
	BfN_2 = 3428

	' Used by 013 UpdateManager and 027 Lizenzmanager; no picture exists for them (blank).
	Download_Down_Blue_32 = 3429
	Stop2_Red_32 = 3430
	Folder_Favorites__Document_Blue_32 = 3431
	Apply_Profile_Green_32 = 3432
	Delete_Blue_32 = 3433
	Shut_Down_White_32 = 3434
	Folder_Database = 3435
	Database_Key = 3436
	Database = 3437
	Inet_Proxy = 3438
	Inet_Export = 3439
	Inet_Import = 3440
	Upload_File = 3441
	Help = 3442
	''' <summary>
	''' From here the values restart at 3429, so each member from Administration to Auszeichnung
	''' shares its number with one of the 14 members from Download_Down_Blue_32 to Help. Such pairs
	''' compare equal, and Enum.ToString or Enum.GetName on one of these values may return either
	''' name.
	''' </summary>
	Administration = 3429
	Aggregation32 = 3430
	Aktionen_und_Pfadangaben = 3431
	Ansicht = 3432
	Ansicht_1 = 3433
	ApplicationOSX = 3434
	Artenbuch = 3435
	Assistent = 3436
	AssistentExport = 3437
	Ausschnittsdarstellung_Uebersicht_32x32 = 3438
	Ausschnittsdarstellung_Zoom_in_32x32 = 3439
	Ausschnittsdarstellung_Zoom_out_32x32 = 3440
	Aussensiegel_breche_32x32 = 3441
	Auszeichnung = 3442
	''' <summary>
	''' After the shared range, counting continues one per line from 3443 up to Übersicht_ausblenden
	''' = 3710, with no gaps.
	''' </summary>
	B_012 = 3443
	B_034 = 3444
	B_061 = 3445
	BB = 3446
	BE = 3447
	Bearbeitung_löschen = 3448
	Beobachter2 = 3449
	BestaetigenUndWeiter = 3450
	Bild_Ecken_Rahmen_32x32 = 3451
	BlockSizeAll = 3452
	bsGear32_ = 3453
	BsGeometry32_ = 3454
	BsGeometryEmpty32_ = 3455
	BsGridEdit32_ = 3456
	BsList32_ = 3457
	BsMap32_ = 3458
	BsMapZoom32_ = 3459
	BsPaste32_ = 3460
	BsRefresh32_ = 3461
	BsTabs32_ = 3462
	BsView32_ = 3463
	Bundeslaender = 3464
	Bundesland_32_Berlin = 3465
	Bundesland_32_Brandenburg = 3466
	Bundesland_32_Bremen = 3467
	Bundesland_32_Bund = 3468
	Bundesland_32_Hamburg = 3469
	Bundesland_32_Hessen = 3470
	Bundesland_32_LANA = 3471
	Bundesland_32_MecklenburgVorpommern = 3472
	Bundesland_32_Niedersachsen = 3473
	Bundesland_32_NordrheinWestfalen = 3474
	Bundesland_32_RheinlandPfalz = 3475
	Bundesland_32_Saarland = 3476
	Bundesland_32_Sachsen = 3477
	Bundesland_32_SachsenAnhalt = 3478
	Bundesland_32_SchleswigHolstein = 3479
	Bundesland_32_Thueringen = 3480
	Bundesland_32_unknown = 3481
	BW = 3482
	BY = 3483
	characterMenu = 3484
	checked_list_Solid32 = 3485
	CheckedListBox_16x16 = 3486
	Clear32 = 3487
	CloudDownload = 3488
	Collection_Action_GISPortal_Refresh_32x32 = 3489
	ComponentsShow = 3490
	Controllistentext32x32 = 3491
	D_007 = 3492
	D_029 = 3493
	D_076 = 3494
	DatabaseSettings = 3495
	Dateinamenerweiterung = 3496
	Dateityp_WMS = 3497
	Daten_Einfuegen = 3498
	Daten_entfernen = 3499
	Daten_Verorten = 3500
	Daten_weitere = 3501
	Datenbank = 3502
	dcsArchive = 3503
	DE = 3504
	digitalisieren = 3505
	doc_first = 3506
	doc_last = 3507
	doc_next = 3508
	doc_previous = 3509
	document_next = 3510
	document_pdf_save = 3511
	document_save = 3512
	Domian_Gruppe_32 = 3513
	Druckaufträge_Bitpaket_32x32 = 3514
	Drucken = 3515
	Drucken_32 = 3516
	Drucken_32_Dialog = 3517
	Dynamic_Chart_32x32 = 3518
	ebase = 3519
	EditColumnValue32 = 3520
	Einstellung_schwarz = 3521
	Einstellung_weiß = 3522
	Einstellungen = 3523
	Element_Import = 3524
	EMail_Oeffnen_32 = 3525
	EMail_OL_32 = 3526
	eModule_EdX = 3527
	etsPerson = 3528
	ExportDarwinCore = 3529
	F_073 = 3530
	F_076 = 3531
	F_083 = 3532
	F_084 = 3533
	F_095 = 3534
	F_136 = 3535
	Fenster_Ansichten = 3536
	Fenster_Details = 3537
	Fenster_Sichtbarkeit = 3538
	Fernglas_32 = 3539
	FFHMerkmal16 = 3540
	FFHZusatzinfo16 = 3541
	FilterDatabase32 = 3542
	First2 = 3543
	Fischotter = 3544
	fit_width = 3545
	Flagge_Bundesland_Baden_Bayern_32 = 3546
	Flagge_Bundesland_Baden_Berlin_32 = 3547
	Flagge_Bundesland_Baden_Brandenburg_32 = 3548
	Flagge_Bundesland_Baden_Bremen_32 = 3549
	Flagge_Bundesland_Baden_Württemberg_32 = 3550
	Flagge_Bundesland_Deutschland = 3551
	Flagge_Bundesland_Hamburg_32 = 3552
	Flagge_Bundesland_Hessen_32 = 3553
	Flagge_Bundesland_Mecklenburg_Vorpommern_32 = 3554
	Flagge_Bundesland_Niedersachsen_32 = 3555
	Flagge_Bundesland_Nordrhein_Westfalen_32 = 3556
	Flagge_Bundesland_Rheinland_Pfalz_32 = 3557
	Flagge_Bundesland_Saarland_32 = 3558
	Flagge_Bundesland_Sachsen_32 = 3559
	Flagge_Bundesland_Sachsen_Anhalt_32 = 3560
	Flagge_Bundesland_Schleswig_Holstein_32 = 3561
	Flagge_Bundesland_Thüringen_32 = 3562
	Flugzeug = 3563
	Fokus = 3564
	FolderCyan = 3565
	FolderSearch_32 = 3566
	FP_DS_anzeigen = 3567
	FP_DS_löschen = 3568
	FullPage_View_32 = 3569
	Fundort_Anzeigen = 3570
	fvg_export_grehrke = 3571
	G_057 = 3572
	Geometrie = 3573
	Geometrie_übernehmen = 3574
	gm_Digitalisierung_32 = 3575
	gm_DrawLine_32 = 3576
	gm_DrawPoint_32 = 3577
	gm_DrawRect_32 = 3578
	GotoKopie = 3579
	GotoOriginal = 3580
	GPX = 3581
	gvr_linestring_32x32_10249 = 3582
	gvr_point_32x32_10251 = 3583
	HB = 3584
	HE = 3585
	HH = 3586
	Icon_Flag_Red_L = 3587
	Icon_Querverweis_32 = 3588
	Icons32_528 = 3589
	Icons32_529 = 3590
	Icons32_530 = 3591
	Icons32_531 = 3592
	Icons32_532 = 3593
	Icons32_533 = 3594
	Icons32_534 = 3595
	Icons32_535 = 3596
	Icons32_536 = 3597
	Icons32_537 = 3598
	Icons32_539 = 3599
	Icons32_555 = 3600
	Icons32_556 = 3601
	IconSetIND_Network_Cog_b_32 = 3602
	iElementeAendern = 3603
	if_2_272356 = 3604
	imgBatBase32 = 3605
	Informationen = 3606
	insekten_Karte = 3607
	itGeoserver = 3608
	Karte = 3609
	Karte_speichern = 3610
	Karte_verschieben = 3611
	KartePolygon = 3612
	KarteRechteck = 3613
	Kartiereinheit = 3614
	Keine = 3615
	Konfiguration = 3616
	Koordinate = 3617
	Kreuz = 3618
	Last2 = 3619
	Linkliste = 3620
	List32 = 3621
	Lizenz = 3622
	Locked_off32 = 3623
	loeschen = 3624
	lookandfeel = 3625
	Lupe_100_32 = 3626
	Lupe_Neg_32 = 3627
	Lupe_Plus_32 = 3628
	mail_open = 3629
	mail_send = 3630
	Map_Typen = 3631
	Menschen = 3632
	MicrosoftAccess_32x32 = 3633
	MicrosoftExcel_32x32 = 3634
	Minus = 3635
	Misch_Querverweis_32 = 3636
	MultiBase_IK_CD_ROMtransGIF_3146 = 3637
	MV = 3638
	navigate_first = 3639
	navigate_last = 3640
	navigate_next = 3641
	navigate_previous = 3642
	Netzwerk = 3643
	NewFilter32 = 3644
	Newsgroup_entfolgen = 3645
	newuser = 3646
	''' <summary>
	''' The brackets are needed because Next is a Visual Basic keyword. The member's name is still
	''' Next, which is what ToString and Enum.Parse use.
	''' </summary>
	[Next] = 3647
	Next2 = 3648
	NI = 3649
	''' <summary>
	''' None and NotSet are ordinary members with non-zero values, not empty markers. The default 0
	''' of an eIcons32 variable matches no member at all.
	''' </summary>
	None = 3650
	NotSet = 3651
	Nutzungskategorie_Freier_Platz_32x32 = 3652
	NW = 3653
	Offiziell_gross = 3654
	OK16 = 3655
	Optionen_weiß = 3656
	OptionenBarrierefreiheit = 3657
	Ort_duplizieren = 3658
	Ort_Offiziell_32 = 3659
	Ortssuche = 3660
	padlock = 3661
	padlock_Berry = 3662
	Pfeile_Besen = 3663
	Pflichtfelder = 3664
	Pflichtfelder_ = 3665
	Plattform_WerBeo32 = 3666
	Plus = 3667
	Positionen_32x32 = 3668
	Positionsangabe_setzen_32x32 = 3669
	Prev2 = 3670
	printer_dialog = 3671
	Punkt_verorten = 3672
	Restriktion32 = 3673
	RP = 3674
	Sachverhaltserfassungen_les_32x32 = 3675
	Seit_48h_nicht_mehr_angezeigt_32x32 = 3676
	SH = 3677
	ShapeObjekte_ausfuellen = 3678
	Sichtbarkeit_von_Eingabefeldern = 3679
	Sichtbarkeit_von_Eingabefeldern_Artenliste = 3680
	Sichtbarkeit_von_Eingabefeldern_WolfBase = 3681
	SL = 3682
	SN = 3683
	ST = 3684
	Starten = 3685
	Suchen = 3686
	System_Einstellungen = 3687
	System_GPX = 3688
	System_PunktBearbeitung = 3689
	System_ShapeFile = 3690
	TargetEdit = 3691
	TH = 3692
	Theme_schwarz = 3693
	UserAvailable = 3694
	view_fullscreen_grey_stroke = 3695
	Warnung = 3696
	Weitere_Daten = 3697
	Weitere_Panel = 3698
	Wolf_32 = 3699
	wordpress = 3700
	ZeichneLinie32 = 3701
	ZeichnePolygon32 = 3702
	ZeichnePunkt32 = 3703
	ZeichneRechteck32 = 3704
	zoom_100 = 3705
	Zoom_auf_Raster = 3706
	Zoom_geometry_32x32 = 3707
	zoom_page = 3708
	''' <summary>
	''' Übersicht_ausblenden after this line holds 3710, the top of the band. A new member can take
	''' 3711 or above, but must stay below 5001 to keep clear of eTortendiagrammColor.
	''' </summary>
	Zusatzfelder = 3709
	Übersicht_ausblenden = 3710
End Enum

''' <summary>
''' Values start at 8001, apart from the eIcons32 range, so an Integer alone shows which of the two
''' icon enums it belongs to. No member carries a Description.
''' </summary>
Public Enum eIcons64 As Integer

	''' <summary>
	''' There are three members, 8001 to 8003. printer and garbage_warning match the eIcons32
	''' members Printer and Garbage_Warning apart from case, but the numbers differ, so an Integer
	''' cast between the two enums does not map one onto the other.
	''' </summary>
	document_view = 8001
	printer = 8002
	garbage_warning = 8003

End Enum
