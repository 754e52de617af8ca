''' <summary>
''' Codes for the 19 px icons. They are drawn from the same number range as eIcons16 and fill
''' its gaps, so a new value must be free in both enums. Every name carries _19, so none repeats
''' a name from eIcons16.
''' </summary>
Public Enum eIcons19
    Data_Out_19 = 7261
    Folder_Gray_19 = 7262
    Folder_Green_19 = 7263
    Shape_Line_19 = 7264
    Shape_Point_19 = 7265
    Shape_Polygon_19 = 7266
    Shape_Delete_19 = 7267
    Shape_Unknown_19 = 7268
    Shape_Line_Gray_19 = 7269
    Shape_Point_Gray_19 = 7270
    Shape_Polygon_Gray_19 = 7271
    Shape_Delete_Gray_19 = 7272
    Shape_Unknown_Gray_19 = 7273
    Folder_Yellow_19 = 7274
    Certificate_19 = 7488
    Lock_19 = 7489
    Lock_Open_19 = 7490
    Kategorie_BatBase_19 = 7630
    Kategorie_1_Amphibien_19 = 7631
    Kategorie_2_Fische_19 = 7632
    Kategorie_3_Saeugetiere_19 = 7633
    Kategorie_4_Voegel_19 = 7634
    Kategorie_5_Wirbellose_19 = 7635
    Kategorie_6_Pflanzen_19 = 7636
    Kategorie_7_Pilze_19 = 7637
    Globe_Blue_19 = 7638
    Globe_Yellow_19 = 7639

    ''' <summary>
    ''' In the Beibeobachtung, Negativ and NichtKartiert groups, categories 1-7 run
    ''' consecutively and BatBase sits apart (7690, 7688, 7689). In DummyArt, BatBase comes
    ''' first (7692). Look up a variant by name rather than by counting.
    ''' </summary>
    Kategorie_1_Amphibien_19_Beibeobachtung = 7667
    Kategorie_2_Fische_19_Beibeobachtung = 7668
    Kategorie_3_Saeugetiere_19_Beibeobachtung = 7669
    Kategorie_4_Voegel_19_Beibeobachtung = 7670
    Kategorie_5_Wirbellose_19_Beibeobachtung = 7671
    Kategorie_6_Pflanzen_19_Beibeobachtung = 7672
    Kategorie_7_Pilze_19_Beibeobachtung = 7673
    Kategorie_BatBase_19_Beibeobachtung = 7690

    Kategorie_1_Amphibien_19_Negativ = 7674
    Kategorie_2_Fische_19_Negativ = 7675
    Kategorie_3_Saeugetiere_19_Negativ = 7676
    Kategorie_4_Voegel_19_Negativ = 7677
    Kategorie_5_Wirbellose_19_Negativ = 7678
    Kategorie_6_Pflanzen_19_Negativ = 7679
    Kategorie_7_Pilze_19_Negativ = 7680
    Kategorie_BatBase_19_Negativ = 7688

    Kategorie_1_Amphibien_19_NichtKartiert = 7681
    Kategorie_2_Fische_19_NichtKartiert = 7682
    Kategorie_3_Saeugetiere_19_NichtKartiert = 7683
    Kategorie_4_Voegel_19_NichtKartiert = 7684
    Kategorie_5_Wirbellose_19_NichtKartiert = 7685
    Kategorie_6_Pflanzen_19_NichtKartiert = 7686
    Kategorie_7_Pilze_19_NichtKartiert = 7687
    Kategorie_BatBase_19_NichtKartiert = 7689

    Kategorie_BatBase_19_DummyArt = 7692
    Kategorie_1_Amphibien_19_DummyArt = 7693
    Kategorie_2_Fische_19_DummyArt = 7694
    Kategorie_3_Saeugetiere_19_DummyArt = 7695
    Kategorie_4_Voegel_19_DummyArt = 7696
    Kategorie_5_Wirbellose_19_DummyArt = 7697
    Kategorie_6_Pflanzen_19_DummyArt = 7698
    Kategorie_7_Pilze_19_DummyArt = 7699

End Enum
