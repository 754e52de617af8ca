' Defines the enumerations used by the DevEx controls: task dialog results, combinable task dialog
' buttons, task dialog symbols, SQL lexeme categories and property grid editor kinds.
Option Strict On
Option Explicit On
Option Infer Off

Namespace DevEx
  ''' <summary>
  ''' TaskDialog - Rückgabewerte
  ''' </summary>
  Public Enum eTaskDialogErgebnis
#Region "Konstanten"
    Wirtsfehler = -1
    Kein = 0
    OK = 1
    Abbrechen = 2
    Wiederholen = 4
    Ja = 6
    Nein = 7
    Schliessen = 8
#End Region
  End Enum
  ''' <summary>
  ''' TaskDialog Schaltflächen
  ''' </summary>
  <Flags>
  Public Enum eTaskDialogSchaltflaechen
#Region "Konstanten"
    ''' <summary>
    ''' Powers of two, so buttons combine with Or and are tested with And; Keine is the empty set.
    ''' </summary>
    Keine = 0
    OK = 1
    Ja = 2
    Nein = 4
    Abbrechen = 8
    Wiederholen = 16
    Schliessen = 32
#End Region
  End Enum

  Public Enum eTaskDialogSymbol
#Region "Konstanten"
    Keines = 0
    Schild_Admin_Grau = 65527
    Schild_OK_Gruen = 65528
    Schild_Stopp_Rot = 65529
    Schild_Warnung_Gelb = 65530
    Schild_Admin_Blau = 65531
    Schild = 65532
    Information = 65533
    Fehler = 65534
    Warnung = 65535
#End Region
  End Enum

  Public Enum eSqlLexem
#Region "Konstanten"
    ''' <summary>
    ''' No explicit values, so members number from 0 in declaration order, with Normal being 0.
    ''' </summary>
    Normal
    Schluesselwort
    Funktion
    Zeichenkette
    Zahl
    Operatorzeichen
    Kommentar
    Bezeichner
    Parameter
    Datum
#End Region
  End Enum

  Public Enum ePropertyGridEditor
#Region "Konstanten"
    Text ' 0
    Memo ' 1
    CheckBox ' 2
    ComboBox ' 3
    DateEdit ' 4
    SpinEdit ' 5
    Password ' 6
    Button ' 7
    HyperLink ' 8
    ColorPick ' 9
    FontEdit ' 10
    Wertetext ' 11
#End Region
  End Enum
End Namespace
