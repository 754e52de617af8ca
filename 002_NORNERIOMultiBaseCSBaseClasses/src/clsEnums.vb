Partial Public Class clsEnums
  ''' <summary>
  ''' Order used by Load_First, Load_Last, Load_Next and Load_Prev; change it through
  ''' SetSortModus.
  ''' </summary>
  Public Enum eBatBaseSortModus
    Ringnummer = 1
    Beringungsdatum = 2
    Erfassungsdatum = 3
  End Enum

  ''' <summary>
  ''' Age classes of tblAlter (ID_Alter) as the birth-date rules group them: 1 to 5 not yet fledged,
  ''' 6 to 8 and 11 to 13 fledged, 9 and 10 not used for back-calculation.
  ''' </summary>
  Public Enum eAlter
    Mauser = 1
    KeineAngabe = 2
    Juvenil = 3
    RufusNestling = 4
    ThreeWeekOld = 5
    FirstYear = 6
    SecondYear = 7
    ThirdYear = 8
    UnknownPlumageEuringCode = 9
    JuvenilePlumageEuringCode = 10
    FourthYear = 11
    Flugjungvogel = 12
    Kummervogel = 13
  End Enum

  Public Enum eAlterVogel
    NESTLING_A = eAlter.RufusNestling
    NICHTFLÜGGE = eAlter.ThreeWeekOld
    JUVENIL = eAlter.Juvenil
    DIESJÄHRIG = eAlter.FirstYear
    EINJÄHRIG = eAlter.SecondYear
    ZWEIJÄHRIG = eAlter.ThirdYear
    DREIJÄHRIG = eAlter.FourthYear
    VIERJÄHRIG = 14
    SUBADULT = 15
    ADULT = 16
  End Enum
  ''' <summary>Keys of tblAnrede, tblArtSonderkennzeichen and owners that the code names; the repository
  ''' holds no rows for those tables, so the numbers are this project's own.</summary>
  Public Enum eAnrede
    Keine_Anrede = 0
  End Enum

  Public Enum eArtSonderkennzeichen
    Farbring = 1
  End Enum

  Public Enum eOwner
    Sibibs = 1
  End Enum

  Public Enum eSpecialOwner
    otNorderen = 2
  End Enum
  ''' <summary>ID_Meer of tblFFHLRTArten: the marine regions 1 and 2 each go with 3 (as the FFH import of 005 queries them).</summary>
  Public Enum eMeer
    NordAtlantik = 1
    Nordsee = 2
    Ostsee = 3
  End Enum
End Class
