Namespace DevEx
Partial Class frmEditFischkataster
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtMasseKgGesamt = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtGrenzlaenge = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahlGesamt = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahlGesamtAdultJuvenil = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahlMaennlich = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahlWeiblich = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtVerhalten = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtQualitaet = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtReproduktion = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_01 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_02 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_03 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_04 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_05 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_06 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_07 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_08 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_09 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_10 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_11 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_12 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_13 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_14 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_15 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_16 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_17 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_18 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_19 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_20 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_21 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_22 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_23 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_24 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_25 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_26 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_27 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_28 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_29 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_30 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_31 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_32 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_33 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_34 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_35 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_36 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_37 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_38 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_39 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_40 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_40_45 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_45_50 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_50_55 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_55_60 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_60_70 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_70_80 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_80_90 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_90_100 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAnzahl_100 = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.ChartControl = New NORNERIO.Standard.Controls.DevEx.ChartEx()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOben = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpBeobachtung = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpGruppe = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFangliste = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFang1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFang2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFang3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFang4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFang5 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpVerteilung = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemMasseKgGesamt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGrenzlaenge = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahlGesamt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahlGesamtAdultJuvenil = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahlMaennlich = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahlWeiblich = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerhalten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQualitaet = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemReproduktion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_01 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_02 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_03 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_04 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_05 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_06 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_07 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_08 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_09 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_11 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_14 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_16 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_17 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_18 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_20 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_21 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_24 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_25 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_26 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_27 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_28 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_29 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_30 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_31 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_32 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_33 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_34 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_35 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_36 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_37 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_38 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_39 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_40 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_40_45 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_45_50 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_50_55 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_55_60 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_60_70 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_70_80 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_80_90 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_90_100 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_100 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceBeobachtung = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtMasseKgGesamt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGrenzlaenge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahlGesamt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahlGesamtAdultJuvenil, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahlMaennlich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahlWeiblich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVerhalten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQualitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReproduktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_40_45, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_45_50, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_50_55, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_55_60, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_60_70, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_70_80, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_80_90, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_90_100, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnzahl_100, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOben, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBeobachtung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGruppe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFangliste, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFang1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFang2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFang3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFang4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFang5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpVerteilung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMasseKgGesamt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGrenzlaenge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahlGesamt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahlGesamtAdultJuvenil, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahlMaennlich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahlWeiblich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerhalten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQualitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemReproduktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_02, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_03, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_04, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_05, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_06, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_07, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_08, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_09, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_31, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_40_45, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_45_50, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_50_55, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_55_60, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_60_70, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_70_80, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_80_90, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_90_100, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_100, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceBeobachtung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtMasseKgGesamt)
        Me.LayoutMain.Controls.Add(Me.txtGrenzlaenge)
        Me.LayoutMain.Controls.Add(Me.txtAnzahlGesamt)
        Me.LayoutMain.Controls.Add(Me.txtAnzahlGesamtAdultJuvenil)
        Me.LayoutMain.Controls.Add(Me.txtAnzahlMaennlich)
        Me.LayoutMain.Controls.Add(Me.txtAnzahlWeiblich)
        Me.LayoutMain.Controls.Add(Me.txtVerhalten)
        Me.LayoutMain.Controls.Add(Me.txtQualitaet)
        Me.LayoutMain.Controls.Add(Me.txtReproduktion)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_01)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_02)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_03)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_04)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_05)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_06)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_07)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_08)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_09)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_10)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_11)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_12)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_13)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_14)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_15)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_16)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_17)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_18)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_19)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_20)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_21)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_22)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_23)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_24)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_25)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_26)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_27)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_28)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_29)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_30)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_31)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_32)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_33)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_34)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_35)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_36)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_37)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_38)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_39)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_40)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_40_45)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_45_50)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_50_55)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_55_60)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_60_70)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_70_80)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_80_90)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_90_100)
        Me.LayoutMain.Controls.Add(Me.txtAnzahl_100)
        Me.LayoutMain.Controls.Add(Me.ChartControl)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(880, 717)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtMasseKgGesamt
        '
        Me.txtMasseKgGesamt.AccessibleDescription = "Das Gesamtgewicht des Fangs in Kilogramm."
        Me.txtMasseKgGesamt.AccessibleName = "Gesamtgewicht"
        Me.txtMasseKgGesamt.Location = New System.Drawing.Point(160, 40)
        Me.txtMasseKgGesamt.Name = "txtMasseKgGesamt"
        Me.txtMasseKgGesamt.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtMasseKgGesamt.MinimumSize = New System.Drawing.Size(120, 0)
        Me.txtMasseKgGesamt.Size = New System.Drawing.Size(260, 21)
        Me.txtMasseKgGesamt.TabIndex = 0
        '
        'txtGrenzlaenge
        '
        Me.txtGrenzlaenge.AccessibleDescription = "Ab dieser Länge gilt ein Fisch als ausgewachsen."
        Me.txtGrenzlaenge.AccessibleName = "Grenzlänge adult"
        Me.txtGrenzlaenge.Location = New System.Drawing.Point(160, 65)
        Me.txtGrenzlaenge.Name = "txtGrenzlaenge"
        Me.txtGrenzlaenge.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtGrenzlaenge.MinimumSize = New System.Drawing.Size(120, 0)
        Me.txtGrenzlaenge.Size = New System.Drawing.Size(260, 21)
        Me.txtGrenzlaenge.TabIndex = 1
        '
        'txtAnzahlGesamt
        '
        Me.txtAnzahlGesamt.AccessibleDescription = "Die Gesamtzahl der gefangenen Fische."
        Me.txtAnzahlGesamt.AccessibleName = "Anzahl gesamt"
        Me.txtAnzahlGesamt.Location = New System.Drawing.Point(160, 90)
        Me.txtAnzahlGesamt.Name = "txtAnzahlGesamt"
        Me.txtAnzahlGesamt.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahlGesamt.MinimumSize = New System.Drawing.Size(120, 0)
        Me.txtAnzahlGesamt.Size = New System.Drawing.Size(260, 21)
        Me.txtAnzahlGesamt.TabIndex = 2
        '
        'txtAnzahlGesamtAdultJuvenil
        '
        Me.txtAnzahlGesamtAdultJuvenil.AccessibleDescription = "Die Zahl der ausgewachsenen und der jungen Fische."
        Me.txtAnzahlGesamtAdultJuvenil.AccessibleName = "Anzahl adult / juvenil"
        Me.txtAnzahlGesamtAdultJuvenil.Location = New System.Drawing.Point(160, 115)
        Me.txtAnzahlGesamtAdultJuvenil.Name = "txtAnzahlGesamtAdultJuvenil"
        Me.txtAnzahlGesamtAdultJuvenil.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahlGesamtAdultJuvenil.MinimumSize = New System.Drawing.Size(120, 0)
        Me.txtAnzahlGesamtAdultJuvenil.Size = New System.Drawing.Size(260, 21)
        Me.txtAnzahlGesamtAdultJuvenil.TabIndex = 3
        '
        'txtAnzahlMaennlich
        '
        Me.txtAnzahlMaennlich.AccessibleDescription = "Die Zahl der männlichen Fische."
        Me.txtAnzahlMaennlich.AccessibleName = "Anzahl männlich"
        Me.txtAnzahlMaennlich.Location = New System.Drawing.Point(160, 140)
        Me.txtAnzahlMaennlich.Name = "txtAnzahlMaennlich"
        Me.txtAnzahlMaennlich.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahlMaennlich.MinimumSize = New System.Drawing.Size(120, 0)
        Me.txtAnzahlMaennlich.Size = New System.Drawing.Size(260, 21)
        Me.txtAnzahlMaennlich.TabIndex = 4
        '
        'txtAnzahlWeiblich
        '
        Me.txtAnzahlWeiblich.AccessibleDescription = "Die Zahl der weiblichen Fische."
        Me.txtAnzahlWeiblich.AccessibleName = "Anzahl weiblich"
        Me.txtAnzahlWeiblich.Location = New System.Drawing.Point(160, 165)
        Me.txtAnzahlWeiblich.Name = "txtAnzahlWeiblich"
        Me.txtAnzahlWeiblich.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahlWeiblich.MinimumSize = New System.Drawing.Size(120, 0)
        Me.txtAnzahlWeiblich.Size = New System.Drawing.Size(260, 21)
        Me.txtAnzahlWeiblich.TabIndex = 5
        '
        'txtVerhalten
        '
        Me.txtVerhalten.AccessibleDescription = "Das beobachtete Verhalten."
        Me.txtVerhalten.AccessibleName = "Verhalten"
        Me.txtVerhalten.Location = New System.Drawing.Point(160, 190)
        Me.txtVerhalten.Name = "txtVerhalten"
        Me.txtVerhalten.MinimumSize = New System.Drawing.Size(120, 0)
        Me.txtVerhalten.Size = New System.Drawing.Size(260, 21)
        Me.txtVerhalten.TabIndex = 6
        '
        'txtQualitaet
        '
        Me.txtQualitaet.AccessibleDescription = "Die Qualität der Angabe."
        Me.txtQualitaet.AccessibleName = "Qualität"
        Me.txtQualitaet.Location = New System.Drawing.Point(160, 215)
        Me.txtQualitaet.Name = "txtQualitaet"
        Me.txtQualitaet.MinimumSize = New System.Drawing.Size(120, 0)
        Me.txtQualitaet.Size = New System.Drawing.Size(260, 21)
        Me.txtQualitaet.TabIndex = 7
        '
        'txtReproduktion
        '
        Me.txtReproduktion.AccessibleDescription = "Der Reproduktionsnachweis."
        Me.txtReproduktion.AccessibleName = "Reproduktion"
        Me.txtReproduktion.Location = New System.Drawing.Point(160, 240)
        Me.txtReproduktion.Name = "txtReproduktion"
        Me.txtReproduktion.MinimumSize = New System.Drawing.Size(120, 0)
        Me.txtReproduktion.Size = New System.Drawing.Size(260, 21)
        Me.txtReproduktion.TabIndex = 8
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Freier Text zur Beobachtung."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.Location = New System.Drawing.Point(160, 265)
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtBemerkung.IsMultiLine = True
        Me.txtBemerkung.MinimumSize = New System.Drawing.Size(120, 0)
        Me.txtBemerkung.Size = New System.Drawing.Size(260, 21)
        Me.txtBemerkung.TabIndex = 9
        '
        'txtAnzahl_01
        '
        Me.txtAnzahl_01.AccessibleDescription = "Die Zahl der Fische der Längenklasse 1 cm."
        Me.txtAnzahl_01.AccessibleName = "Anzahl 1 cm"
        Me.txtAnzahl_01.Location = New System.Drawing.Point(160, 290)
        Me.txtAnzahl_01.Name = "txtAnzahl_01"
        Me.txtAnzahl_01.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_01.AllowedChars = "0123456789"
        Me.txtAnzahl_01.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_01.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_01.TabIndex = 10
        '
        'txtAnzahl_02
        '
        Me.txtAnzahl_02.AccessibleDescription = "Die Zahl der Fische der Längenklasse 2 cm."
        Me.txtAnzahl_02.AccessibleName = "Anzahl 2 cm"
        Me.txtAnzahl_02.Location = New System.Drawing.Point(160, 315)
        Me.txtAnzahl_02.Name = "txtAnzahl_02"
        Me.txtAnzahl_02.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_02.AllowedChars = "0123456789"
        Me.txtAnzahl_02.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_02.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_02.TabIndex = 11
        '
        'txtAnzahl_03
        '
        Me.txtAnzahl_03.AccessibleDescription = "Die Zahl der Fische der Längenklasse 3 cm."
        Me.txtAnzahl_03.AccessibleName = "Anzahl 3 cm"
        Me.txtAnzahl_03.Location = New System.Drawing.Point(160, 340)
        Me.txtAnzahl_03.Name = "txtAnzahl_03"
        Me.txtAnzahl_03.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_03.AllowedChars = "0123456789"
        Me.txtAnzahl_03.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_03.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_03.TabIndex = 12
        '
        'txtAnzahl_04
        '
        Me.txtAnzahl_04.AccessibleDescription = "Die Zahl der Fische der Längenklasse 4 cm."
        Me.txtAnzahl_04.AccessibleName = "Anzahl 4 cm"
        Me.txtAnzahl_04.Location = New System.Drawing.Point(160, 365)
        Me.txtAnzahl_04.Name = "txtAnzahl_04"
        Me.txtAnzahl_04.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_04.AllowedChars = "0123456789"
        Me.txtAnzahl_04.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_04.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_04.TabIndex = 13
        '
        'txtAnzahl_05
        '
        Me.txtAnzahl_05.AccessibleDescription = "Die Zahl der Fische der Längenklasse 5 cm."
        Me.txtAnzahl_05.AccessibleName = "Anzahl 5 cm"
        Me.txtAnzahl_05.Location = New System.Drawing.Point(160, 390)
        Me.txtAnzahl_05.Name = "txtAnzahl_05"
        Me.txtAnzahl_05.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_05.AllowedChars = "0123456789"
        Me.txtAnzahl_05.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_05.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_05.TabIndex = 14
        '
        'txtAnzahl_06
        '
        Me.txtAnzahl_06.AccessibleDescription = "Die Zahl der Fische der Längenklasse 6 cm."
        Me.txtAnzahl_06.AccessibleName = "Anzahl 6 cm"
        Me.txtAnzahl_06.Location = New System.Drawing.Point(160, 415)
        Me.txtAnzahl_06.Name = "txtAnzahl_06"
        Me.txtAnzahl_06.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_06.AllowedChars = "0123456789"
        Me.txtAnzahl_06.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_06.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_06.TabIndex = 15
        '
        'txtAnzahl_07
        '
        Me.txtAnzahl_07.AccessibleDescription = "Die Zahl der Fische der Längenklasse 7 cm."
        Me.txtAnzahl_07.AccessibleName = "Anzahl 7 cm"
        Me.txtAnzahl_07.Location = New System.Drawing.Point(160, 440)
        Me.txtAnzahl_07.Name = "txtAnzahl_07"
        Me.txtAnzahl_07.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_07.AllowedChars = "0123456789"
        Me.txtAnzahl_07.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_07.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_07.TabIndex = 16
        '
        'txtAnzahl_08
        '
        Me.txtAnzahl_08.AccessibleDescription = "Die Zahl der Fische der Längenklasse 8 cm."
        Me.txtAnzahl_08.AccessibleName = "Anzahl 8 cm"
        Me.txtAnzahl_08.Location = New System.Drawing.Point(160, 465)
        Me.txtAnzahl_08.Name = "txtAnzahl_08"
        Me.txtAnzahl_08.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_08.AllowedChars = "0123456789"
        Me.txtAnzahl_08.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_08.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_08.TabIndex = 17
        '
        'txtAnzahl_09
        '
        Me.txtAnzahl_09.AccessibleDescription = "Die Zahl der Fische der Längenklasse 9 cm."
        Me.txtAnzahl_09.AccessibleName = "Anzahl 9 cm"
        Me.txtAnzahl_09.Location = New System.Drawing.Point(160, 490)
        Me.txtAnzahl_09.Name = "txtAnzahl_09"
        Me.txtAnzahl_09.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_09.AllowedChars = "0123456789"
        Me.txtAnzahl_09.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_09.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_09.TabIndex = 18
        '
        'txtAnzahl_10
        '
        Me.txtAnzahl_10.AccessibleDescription = "Die Zahl der Fische der Längenklasse 10 cm."
        Me.txtAnzahl_10.AccessibleName = "Anzahl 10 cm"
        Me.txtAnzahl_10.Location = New System.Drawing.Point(160, 515)
        Me.txtAnzahl_10.Name = "txtAnzahl_10"
        Me.txtAnzahl_10.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_10.AllowedChars = "0123456789"
        Me.txtAnzahl_10.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_10.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_10.TabIndex = 19
        '
        'txtAnzahl_11
        '
        Me.txtAnzahl_11.AccessibleDescription = "Die Zahl der Fische der Längenklasse 11 cm."
        Me.txtAnzahl_11.AccessibleName = "Anzahl 11 cm"
        Me.txtAnzahl_11.Location = New System.Drawing.Point(160, 540)
        Me.txtAnzahl_11.Name = "txtAnzahl_11"
        Me.txtAnzahl_11.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_11.AllowedChars = "0123456789"
        Me.txtAnzahl_11.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_11.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_11.TabIndex = 20
        '
        'txtAnzahl_12
        '
        Me.txtAnzahl_12.AccessibleDescription = "Die Zahl der Fische der Längenklasse 12 cm."
        Me.txtAnzahl_12.AccessibleName = "Anzahl 12 cm"
        Me.txtAnzahl_12.Location = New System.Drawing.Point(160, 565)
        Me.txtAnzahl_12.Name = "txtAnzahl_12"
        Me.txtAnzahl_12.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_12.AllowedChars = "0123456789"
        Me.txtAnzahl_12.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_12.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_12.TabIndex = 21
        '
        'txtAnzahl_13
        '
        Me.txtAnzahl_13.AccessibleDescription = "Die Zahl der Fische der Längenklasse 13 cm."
        Me.txtAnzahl_13.AccessibleName = "Anzahl 13 cm"
        Me.txtAnzahl_13.Location = New System.Drawing.Point(160, 590)
        Me.txtAnzahl_13.Name = "txtAnzahl_13"
        Me.txtAnzahl_13.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_13.AllowedChars = "0123456789"
        Me.txtAnzahl_13.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_13.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_13.TabIndex = 22
        '
        'txtAnzahl_14
        '
        Me.txtAnzahl_14.AccessibleDescription = "Die Zahl der Fische der Längenklasse 14 cm."
        Me.txtAnzahl_14.AccessibleName = "Anzahl 14 cm"
        Me.txtAnzahl_14.Location = New System.Drawing.Point(160, 615)
        Me.txtAnzahl_14.Name = "txtAnzahl_14"
        Me.txtAnzahl_14.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_14.AllowedChars = "0123456789"
        Me.txtAnzahl_14.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_14.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_14.TabIndex = 23
        '
        'txtAnzahl_15
        '
        Me.txtAnzahl_15.AccessibleDescription = "Die Zahl der Fische der Längenklasse 15 cm."
        Me.txtAnzahl_15.AccessibleName = "Anzahl 15 cm"
        Me.txtAnzahl_15.Location = New System.Drawing.Point(160, 640)
        Me.txtAnzahl_15.Name = "txtAnzahl_15"
        Me.txtAnzahl_15.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_15.AllowedChars = "0123456789"
        Me.txtAnzahl_15.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_15.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_15.TabIndex = 24
        '
        'txtAnzahl_16
        '
        Me.txtAnzahl_16.AccessibleDescription = "Die Zahl der Fische der Längenklasse 16 cm."
        Me.txtAnzahl_16.AccessibleName = "Anzahl 16 cm"
        Me.txtAnzahl_16.Location = New System.Drawing.Point(160, 665)
        Me.txtAnzahl_16.Name = "txtAnzahl_16"
        Me.txtAnzahl_16.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_16.AllowedChars = "0123456789"
        Me.txtAnzahl_16.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_16.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_16.TabIndex = 25
        '
        'txtAnzahl_17
        '
        Me.txtAnzahl_17.AccessibleDescription = "Die Zahl der Fische der Längenklasse 17 cm."
        Me.txtAnzahl_17.AccessibleName = "Anzahl 17 cm"
        Me.txtAnzahl_17.Location = New System.Drawing.Point(160, 690)
        Me.txtAnzahl_17.Name = "txtAnzahl_17"
        Me.txtAnzahl_17.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_17.AllowedChars = "0123456789"
        Me.txtAnzahl_17.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_17.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_17.TabIndex = 26
        '
        'txtAnzahl_18
        '
        Me.txtAnzahl_18.AccessibleDescription = "Die Zahl der Fische der Längenklasse 18 cm."
        Me.txtAnzahl_18.AccessibleName = "Anzahl 18 cm"
        Me.txtAnzahl_18.Location = New System.Drawing.Point(160, 715)
        Me.txtAnzahl_18.Name = "txtAnzahl_18"
        Me.txtAnzahl_18.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_18.AllowedChars = "0123456789"
        Me.txtAnzahl_18.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_18.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_18.TabIndex = 27
        '
        'txtAnzahl_19
        '
        Me.txtAnzahl_19.AccessibleDescription = "Die Zahl der Fische der Längenklasse 19 cm."
        Me.txtAnzahl_19.AccessibleName = "Anzahl 19 cm"
        Me.txtAnzahl_19.Location = New System.Drawing.Point(160, 740)
        Me.txtAnzahl_19.Name = "txtAnzahl_19"
        Me.txtAnzahl_19.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_19.AllowedChars = "0123456789"
        Me.txtAnzahl_19.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_19.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_19.TabIndex = 28
        '
        'txtAnzahl_20
        '
        Me.txtAnzahl_20.AccessibleDescription = "Die Zahl der Fische der Längenklasse 20 cm."
        Me.txtAnzahl_20.AccessibleName = "Anzahl 20 cm"
        Me.txtAnzahl_20.Location = New System.Drawing.Point(160, 765)
        Me.txtAnzahl_20.Name = "txtAnzahl_20"
        Me.txtAnzahl_20.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_20.AllowedChars = "0123456789"
        Me.txtAnzahl_20.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_20.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_20.TabIndex = 29
        '
        'txtAnzahl_21
        '
        Me.txtAnzahl_21.AccessibleDescription = "Die Zahl der Fische der Längenklasse 21 cm."
        Me.txtAnzahl_21.AccessibleName = "Anzahl 21 cm"
        Me.txtAnzahl_21.Location = New System.Drawing.Point(160, 790)
        Me.txtAnzahl_21.Name = "txtAnzahl_21"
        Me.txtAnzahl_21.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_21.AllowedChars = "0123456789"
        Me.txtAnzahl_21.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_21.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_21.TabIndex = 30
        '
        'txtAnzahl_22
        '
        Me.txtAnzahl_22.AccessibleDescription = "Die Zahl der Fische der Längenklasse 22 cm."
        Me.txtAnzahl_22.AccessibleName = "Anzahl 22 cm"
        Me.txtAnzahl_22.Location = New System.Drawing.Point(160, 815)
        Me.txtAnzahl_22.Name = "txtAnzahl_22"
        Me.txtAnzahl_22.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_22.AllowedChars = "0123456789"
        Me.txtAnzahl_22.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_22.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_22.TabIndex = 31
        '
        'txtAnzahl_23
        '
        Me.txtAnzahl_23.AccessibleDescription = "Die Zahl der Fische der Längenklasse 23 cm."
        Me.txtAnzahl_23.AccessibleName = "Anzahl 23 cm"
        Me.txtAnzahl_23.Location = New System.Drawing.Point(160, 840)
        Me.txtAnzahl_23.Name = "txtAnzahl_23"
        Me.txtAnzahl_23.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_23.AllowedChars = "0123456789"
        Me.txtAnzahl_23.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_23.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_23.TabIndex = 32
        '
        'txtAnzahl_24
        '
        Me.txtAnzahl_24.AccessibleDescription = "Die Zahl der Fische der Längenklasse 24 cm."
        Me.txtAnzahl_24.AccessibleName = "Anzahl 24 cm"
        Me.txtAnzahl_24.Location = New System.Drawing.Point(160, 865)
        Me.txtAnzahl_24.Name = "txtAnzahl_24"
        Me.txtAnzahl_24.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_24.AllowedChars = "0123456789"
        Me.txtAnzahl_24.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_24.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_24.TabIndex = 33
        '
        'txtAnzahl_25
        '
        Me.txtAnzahl_25.AccessibleDescription = "Die Zahl der Fische der Längenklasse 25 cm."
        Me.txtAnzahl_25.AccessibleName = "Anzahl 25 cm"
        Me.txtAnzahl_25.Location = New System.Drawing.Point(160, 890)
        Me.txtAnzahl_25.Name = "txtAnzahl_25"
        Me.txtAnzahl_25.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_25.AllowedChars = "0123456789"
        Me.txtAnzahl_25.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_25.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_25.TabIndex = 34
        '
        'txtAnzahl_26
        '
        Me.txtAnzahl_26.AccessibleDescription = "Die Zahl der Fische der Längenklasse 26 cm."
        Me.txtAnzahl_26.AccessibleName = "Anzahl 26 cm"
        Me.txtAnzahl_26.Location = New System.Drawing.Point(160, 915)
        Me.txtAnzahl_26.Name = "txtAnzahl_26"
        Me.txtAnzahl_26.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_26.AllowedChars = "0123456789"
        Me.txtAnzahl_26.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_26.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_26.TabIndex = 35
        '
        'txtAnzahl_27
        '
        Me.txtAnzahl_27.AccessibleDescription = "Die Zahl der Fische der Längenklasse 27 cm."
        Me.txtAnzahl_27.AccessibleName = "Anzahl 27 cm"
        Me.txtAnzahl_27.Location = New System.Drawing.Point(160, 940)
        Me.txtAnzahl_27.Name = "txtAnzahl_27"
        Me.txtAnzahl_27.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_27.AllowedChars = "0123456789"
        Me.txtAnzahl_27.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_27.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_27.TabIndex = 36
        '
        'txtAnzahl_28
        '
        Me.txtAnzahl_28.AccessibleDescription = "Die Zahl der Fische der Längenklasse 28 cm."
        Me.txtAnzahl_28.AccessibleName = "Anzahl 28 cm"
        Me.txtAnzahl_28.Location = New System.Drawing.Point(160, 965)
        Me.txtAnzahl_28.Name = "txtAnzahl_28"
        Me.txtAnzahl_28.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_28.AllowedChars = "0123456789"
        Me.txtAnzahl_28.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_28.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_28.TabIndex = 37
        '
        'txtAnzahl_29
        '
        Me.txtAnzahl_29.AccessibleDescription = "Die Zahl der Fische der Längenklasse 29 cm."
        Me.txtAnzahl_29.AccessibleName = "Anzahl 29 cm"
        Me.txtAnzahl_29.Location = New System.Drawing.Point(160, 990)
        Me.txtAnzahl_29.Name = "txtAnzahl_29"
        Me.txtAnzahl_29.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_29.AllowedChars = "0123456789"
        Me.txtAnzahl_29.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_29.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_29.TabIndex = 38
        '
        'txtAnzahl_30
        '
        Me.txtAnzahl_30.AccessibleDescription = "Die Zahl der Fische der Längenklasse 30 cm."
        Me.txtAnzahl_30.AccessibleName = "Anzahl 30 cm"
        Me.txtAnzahl_30.Location = New System.Drawing.Point(160, 1015)
        Me.txtAnzahl_30.Name = "txtAnzahl_30"
        Me.txtAnzahl_30.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_30.AllowedChars = "0123456789"
        Me.txtAnzahl_30.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_30.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_30.TabIndex = 39
        '
        'txtAnzahl_31
        '
        Me.txtAnzahl_31.AccessibleDescription = "Die Zahl der Fische der Längenklasse 31 cm."
        Me.txtAnzahl_31.AccessibleName = "Anzahl 31 cm"
        Me.txtAnzahl_31.Location = New System.Drawing.Point(160, 1040)
        Me.txtAnzahl_31.Name = "txtAnzahl_31"
        Me.txtAnzahl_31.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_31.AllowedChars = "0123456789"
        Me.txtAnzahl_31.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_31.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_31.TabIndex = 40
        '
        'txtAnzahl_32
        '
        Me.txtAnzahl_32.AccessibleDescription = "Die Zahl der Fische der Längenklasse 32 cm."
        Me.txtAnzahl_32.AccessibleName = "Anzahl 32 cm"
        Me.txtAnzahl_32.Location = New System.Drawing.Point(160, 1065)
        Me.txtAnzahl_32.Name = "txtAnzahl_32"
        Me.txtAnzahl_32.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_32.AllowedChars = "0123456789"
        Me.txtAnzahl_32.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_32.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_32.TabIndex = 41
        '
        'txtAnzahl_33
        '
        Me.txtAnzahl_33.AccessibleDescription = "Die Zahl der Fische der Längenklasse 33 cm."
        Me.txtAnzahl_33.AccessibleName = "Anzahl 33 cm"
        Me.txtAnzahl_33.Location = New System.Drawing.Point(160, 1090)
        Me.txtAnzahl_33.Name = "txtAnzahl_33"
        Me.txtAnzahl_33.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_33.AllowedChars = "0123456789"
        Me.txtAnzahl_33.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_33.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_33.TabIndex = 42
        '
        'txtAnzahl_34
        '
        Me.txtAnzahl_34.AccessibleDescription = "Die Zahl der Fische der Längenklasse 34 cm."
        Me.txtAnzahl_34.AccessibleName = "Anzahl 34 cm"
        Me.txtAnzahl_34.Location = New System.Drawing.Point(160, 1115)
        Me.txtAnzahl_34.Name = "txtAnzahl_34"
        Me.txtAnzahl_34.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_34.AllowedChars = "0123456789"
        Me.txtAnzahl_34.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_34.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_34.TabIndex = 43
        '
        'txtAnzahl_35
        '
        Me.txtAnzahl_35.AccessibleDescription = "Die Zahl der Fische der Längenklasse 35 cm."
        Me.txtAnzahl_35.AccessibleName = "Anzahl 35 cm"
        Me.txtAnzahl_35.Location = New System.Drawing.Point(160, 1140)
        Me.txtAnzahl_35.Name = "txtAnzahl_35"
        Me.txtAnzahl_35.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_35.AllowedChars = "0123456789"
        Me.txtAnzahl_35.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_35.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_35.TabIndex = 44
        '
        'txtAnzahl_36
        '
        Me.txtAnzahl_36.AccessibleDescription = "Die Zahl der Fische der Längenklasse 36 cm."
        Me.txtAnzahl_36.AccessibleName = "Anzahl 36 cm"
        Me.txtAnzahl_36.Location = New System.Drawing.Point(160, 1165)
        Me.txtAnzahl_36.Name = "txtAnzahl_36"
        Me.txtAnzahl_36.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_36.AllowedChars = "0123456789"
        Me.txtAnzahl_36.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_36.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_36.TabIndex = 45
        '
        'txtAnzahl_37
        '
        Me.txtAnzahl_37.AccessibleDescription = "Die Zahl der Fische der Längenklasse 37 cm."
        Me.txtAnzahl_37.AccessibleName = "Anzahl 37 cm"
        Me.txtAnzahl_37.Location = New System.Drawing.Point(160, 1190)
        Me.txtAnzahl_37.Name = "txtAnzahl_37"
        Me.txtAnzahl_37.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_37.AllowedChars = "0123456789"
        Me.txtAnzahl_37.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_37.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_37.TabIndex = 46
        '
        'txtAnzahl_38
        '
        Me.txtAnzahl_38.AccessibleDescription = "Die Zahl der Fische der Längenklasse 38 cm."
        Me.txtAnzahl_38.AccessibleName = "Anzahl 38 cm"
        Me.txtAnzahl_38.Location = New System.Drawing.Point(160, 1215)
        Me.txtAnzahl_38.Name = "txtAnzahl_38"
        Me.txtAnzahl_38.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_38.AllowedChars = "0123456789"
        Me.txtAnzahl_38.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_38.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_38.TabIndex = 47
        '
        'txtAnzahl_39
        '
        Me.txtAnzahl_39.AccessibleDescription = "Die Zahl der Fische der Längenklasse 39 cm."
        Me.txtAnzahl_39.AccessibleName = "Anzahl 39 cm"
        Me.txtAnzahl_39.Location = New System.Drawing.Point(160, 1240)
        Me.txtAnzahl_39.Name = "txtAnzahl_39"
        Me.txtAnzahl_39.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_39.AllowedChars = "0123456789"
        Me.txtAnzahl_39.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_39.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_39.TabIndex = 48
        '
        'txtAnzahl_40
        '
        Me.txtAnzahl_40.AccessibleDescription = "Die Zahl der Fische der Längenklasse 40 cm."
        Me.txtAnzahl_40.AccessibleName = "Anzahl 40 cm"
        Me.txtAnzahl_40.Location = New System.Drawing.Point(160, 1265)
        Me.txtAnzahl_40.Name = "txtAnzahl_40"
        Me.txtAnzahl_40.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_40.AllowedChars = "0123456789"
        Me.txtAnzahl_40.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_40.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_40.TabIndex = 49
        '
        'txtAnzahl_40_45
        '
        Me.txtAnzahl_40_45.AccessibleDescription = "Die Zahl der Fische der Längenklasse 41-45 cm."
        Me.txtAnzahl_40_45.AccessibleName = "Anzahl 41-45 cm"
        Me.txtAnzahl_40_45.Location = New System.Drawing.Point(160, 1290)
        Me.txtAnzahl_40_45.Name = "txtAnzahl_40_45"
        Me.txtAnzahl_40_45.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_40_45.AllowedChars = "0123456789"
        Me.txtAnzahl_40_45.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_40_45.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_40_45.TabIndex = 50
        '
        'txtAnzahl_45_50
        '
        Me.txtAnzahl_45_50.AccessibleDescription = "Die Zahl der Fische der Längenklasse 46-50 cm."
        Me.txtAnzahl_45_50.AccessibleName = "Anzahl 46-50 cm"
        Me.txtAnzahl_45_50.Location = New System.Drawing.Point(160, 1315)
        Me.txtAnzahl_45_50.Name = "txtAnzahl_45_50"
        Me.txtAnzahl_45_50.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_45_50.AllowedChars = "0123456789"
        Me.txtAnzahl_45_50.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_45_50.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_45_50.TabIndex = 51
        '
        'txtAnzahl_50_55
        '
        Me.txtAnzahl_50_55.AccessibleDescription = "Die Zahl der Fische der Längenklasse 51-55 cm."
        Me.txtAnzahl_50_55.AccessibleName = "Anzahl 51-55 cm"
        Me.txtAnzahl_50_55.Location = New System.Drawing.Point(160, 1340)
        Me.txtAnzahl_50_55.Name = "txtAnzahl_50_55"
        Me.txtAnzahl_50_55.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_50_55.AllowedChars = "0123456789"
        Me.txtAnzahl_50_55.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_50_55.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_50_55.TabIndex = 52
        '
        'txtAnzahl_55_60
        '
        Me.txtAnzahl_55_60.AccessibleDescription = "Die Zahl der Fische der Längenklasse 56-60 cm."
        Me.txtAnzahl_55_60.AccessibleName = "Anzahl 56-60 cm"
        Me.txtAnzahl_55_60.Location = New System.Drawing.Point(160, 1365)
        Me.txtAnzahl_55_60.Name = "txtAnzahl_55_60"
        Me.txtAnzahl_55_60.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_55_60.AllowedChars = "0123456789"
        Me.txtAnzahl_55_60.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_55_60.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_55_60.TabIndex = 53
        '
        'txtAnzahl_60_70
        '
        Me.txtAnzahl_60_70.AccessibleDescription = "Die Zahl der Fische der Längenklasse 61-70 cm."
        Me.txtAnzahl_60_70.AccessibleName = "Anzahl 61-70 cm"
        Me.txtAnzahl_60_70.Location = New System.Drawing.Point(160, 1390)
        Me.txtAnzahl_60_70.Name = "txtAnzahl_60_70"
        Me.txtAnzahl_60_70.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_60_70.AllowedChars = "0123456789"
        Me.txtAnzahl_60_70.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_60_70.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_60_70.TabIndex = 54
        '
        'txtAnzahl_70_80
        '
        Me.txtAnzahl_70_80.AccessibleDescription = "Die Zahl der Fische der Längenklasse 71-80 cm."
        Me.txtAnzahl_70_80.AccessibleName = "Anzahl 71-80 cm"
        Me.txtAnzahl_70_80.Location = New System.Drawing.Point(160, 1415)
        Me.txtAnzahl_70_80.Name = "txtAnzahl_70_80"
        Me.txtAnzahl_70_80.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_70_80.AllowedChars = "0123456789"
        Me.txtAnzahl_70_80.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_70_80.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_70_80.TabIndex = 55
        '
        'txtAnzahl_80_90
        '
        Me.txtAnzahl_80_90.AccessibleDescription = "Die Zahl der Fische der Längenklasse 81-90 cm."
        Me.txtAnzahl_80_90.AccessibleName = "Anzahl 81-90 cm"
        Me.txtAnzahl_80_90.Location = New System.Drawing.Point(160, 1440)
        Me.txtAnzahl_80_90.Name = "txtAnzahl_80_90"
        Me.txtAnzahl_80_90.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_80_90.AllowedChars = "0123456789"
        Me.txtAnzahl_80_90.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_80_90.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_80_90.TabIndex = 56
        '
        'txtAnzahl_90_100
        '
        Me.txtAnzahl_90_100.AccessibleDescription = "Die Zahl der Fische der Längenklasse 91-100 cm."
        Me.txtAnzahl_90_100.AccessibleName = "Anzahl 91-100 cm"
        Me.txtAnzahl_90_100.Location = New System.Drawing.Point(160, 1465)
        Me.txtAnzahl_90_100.Name = "txtAnzahl_90_100"
        Me.txtAnzahl_90_100.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_90_100.AllowedChars = "0123456789"
        Me.txtAnzahl_90_100.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_90_100.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_90_100.TabIndex = 57
        '
        'txtAnzahl_100
        '
        Me.txtAnzahl_100.AccessibleDescription = "Die Zahl der Fische der Längenklasse > 100 cm."
        Me.txtAnzahl_100.AccessibleName = "Anzahl > 100 cm"
        Me.txtAnzahl_100.Location = New System.Drawing.Point(160, 1490)
        Me.txtAnzahl_100.Name = "txtAnzahl_100"
        Me.txtAnzahl_100.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Text
        Me.txtAnzahl_100.AllowedChars = "0123456789"
        Me.txtAnzahl_100.MinimumSize = New System.Drawing.Size(40, 0)
        Me.txtAnzahl_100.Size = New System.Drawing.Size(60, 21)
        Me.txtAnzahl_100.TabIndex = 58
        '
        'ChartControl
        '
        Me.ChartControl.AccessibleDescription = "Verteilung der Fische auf die Längenklassen."
        Me.ChartControl.AccessibleName = "Verteilung der Fischlängen"
        Me.ChartControl.Legendenlage = NORNERIO.Standard.Controls.DevEx.ChartEx.eLegendenlage.Unsichtbar
        Me.ChartControl.Location = New System.Drawing.Point(14, 500)
        Me.ChartControl.Name = "ChartControl"
        Me.ChartControl.Size = New System.Drawing.Size(852, 170)
        Me.ChartControl.TabIndex = 59
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOben, Me.grpFangliste, Me.grpVerteilung})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(880, 717)
        Me.Root.Text = "Fangliste"
        Me.Root.TextVisible = True
        '
        'grpOben
        '
        Me.grpOben.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpOben.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpBeobachtung, Me.grpGruppe})
        Me.grpOben.Location = New System.Drawing.Point(0, 0)
        Me.grpOben.Name = "grpOben"
        Me.grpOben.Size = New System.Drawing.Size(860, 210)
        Me.grpOben.TextVisible = False
        '
        'grpBeobachtung
        '
        Me.grpBeobachtung.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpBeobachtung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemMasseKgGesamt, Me.itemGrenzlaenge, Me.itemAnzahlGesamt, Me.itemAnzahlGesamtAdultJuvenil, Me.itemAnzahlMaennlich, Me.itemAnzahlWeiblich, Me.spaceBeobachtung})
        Me.grpBeobachtung.Location = New System.Drawing.Point(0, 0)
        Me.grpBeobachtung.MinSize = New System.Drawing.Size(330, 0)
        Me.grpBeobachtung.MaxSize = System.Drawing.Size.Empty
        Me.grpBeobachtung.Name = "grpBeobachtung"
        Me.grpBeobachtung.Size = New System.Drawing.Size(430, 210)
        Me.grpBeobachtung.Text = "Gewicht / Gesamtanzahl"
        '
        'grpGruppe
        '
        Me.grpGruppe.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpGruppe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemVerhalten, Me.itemQualitaet, Me.itemReproduktion, Me.itemBemerkung})
        Me.grpGruppe.Location = New System.Drawing.Point(430, 0)
        Me.grpGruppe.MinSize = New System.Drawing.Size(330, 0)
        Me.grpGruppe.MaxSize = System.Drawing.Size.Empty
        Me.grpGruppe.Name = "grpGruppe"
        Me.grpGruppe.Size = New System.Drawing.Size(430, 210)
        Me.grpGruppe.Text = "Weitere Daten"
        '
        'grpFangliste
        '
        Me.grpFangliste.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpFangliste.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFang1, Me.grpFang2, Me.grpFang3, Me.grpFang4, Me.grpFang5})
        Me.grpFangliste.Location = New System.Drawing.Point(0, 210)
        Me.grpFangliste.Name = "grpFangliste"
        Me.grpFangliste.Size = New System.Drawing.Size(860, 300)
        Me.grpFangliste.Text = "Anzahlen in verschiedenen Fischlängen"
        '
        'grpFang1
        '
        Me.grpFang1.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpFang1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAnzahl_01, Me.itemAnzahl_02, Me.itemAnzahl_03, Me.itemAnzahl_04, Me.itemAnzahl_05, Me.itemAnzahl_06, Me.itemAnzahl_07, Me.itemAnzahl_08, Me.itemAnzahl_09, Me.itemAnzahl_10})
        Me.grpFang1.Location = New System.Drawing.Point(0, 0)
        Me.grpFang1.MinSize = New System.Drawing.Size(140, 0)
        Me.grpFang1.MaxSize = System.Drawing.Size.Empty
        Me.grpFang1.Name = "grpFang1"
        Me.grpFang1.Size = New System.Drawing.Size(172, 280)
        Me.grpFang1.TextVisible = False
        '
        'grpFang2
        '
        Me.grpFang2.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpFang2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAnzahl_11, Me.itemAnzahl_12, Me.itemAnzahl_13, Me.itemAnzahl_14, Me.itemAnzahl_15, Me.itemAnzahl_16, Me.itemAnzahl_17, Me.itemAnzahl_18, Me.itemAnzahl_19, Me.itemAnzahl_20})
        Me.grpFang2.Location = New System.Drawing.Point(172, 0)
        Me.grpFang2.MinSize = New System.Drawing.Size(140, 0)
        Me.grpFang2.MaxSize = System.Drawing.Size.Empty
        Me.grpFang2.Name = "grpFang2"
        Me.grpFang2.Size = New System.Drawing.Size(172, 280)
        Me.grpFang2.TextVisible = False
        '
        'grpFang3
        '
        Me.grpFang3.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpFang3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAnzahl_21, Me.itemAnzahl_22, Me.itemAnzahl_23, Me.itemAnzahl_24, Me.itemAnzahl_25, Me.itemAnzahl_26, Me.itemAnzahl_27, Me.itemAnzahl_28, Me.itemAnzahl_29, Me.itemAnzahl_30})
        Me.grpFang3.Location = New System.Drawing.Point(344, 0)
        Me.grpFang3.MinSize = New System.Drawing.Size(140, 0)
        Me.grpFang3.MaxSize = System.Drawing.Size.Empty
        Me.grpFang3.Name = "grpFang3"
        Me.grpFang3.Size = New System.Drawing.Size(172, 280)
        Me.grpFang3.TextVisible = False
        '
        'grpFang4
        '
        Me.grpFang4.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpFang4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAnzahl_31, Me.itemAnzahl_32, Me.itemAnzahl_33, Me.itemAnzahl_34, Me.itemAnzahl_35, Me.itemAnzahl_36, Me.itemAnzahl_37, Me.itemAnzahl_38, Me.itemAnzahl_39, Me.itemAnzahl_40})
        Me.grpFang4.Location = New System.Drawing.Point(516, 0)
        Me.grpFang4.MinSize = New System.Drawing.Size(140, 0)
        Me.grpFang4.MaxSize = System.Drawing.Size.Empty
        Me.grpFang4.Name = "grpFang4"
        Me.grpFang4.Size = New System.Drawing.Size(172, 280)
        Me.grpFang4.TextVisible = False
        '
        'grpFang5
        '
        Me.grpFang5.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpFang5.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAnzahl_40_45, Me.itemAnzahl_45_50, Me.itemAnzahl_50_55, Me.itemAnzahl_55_60, Me.itemAnzahl_60_70, Me.itemAnzahl_70_80, Me.itemAnzahl_80_90, Me.itemAnzahl_90_100, Me.itemAnzahl_100})
        Me.grpFang5.Location = New System.Drawing.Point(688, 0)
        Me.grpFang5.MinSize = New System.Drawing.Size(140, 0)
        Me.grpFang5.MaxSize = System.Drawing.Size.Empty
        Me.grpFang5.Name = "grpFang5"
        Me.grpFang5.Size = New System.Drawing.Size(172, 280)
        Me.grpFang5.TextVisible = False
        '
        'grpVerteilung
        '
        Me.grpVerteilung.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpVerteilung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemChart})
        Me.grpVerteilung.Location = New System.Drawing.Point(0, 510)
        Me.grpVerteilung.Name = "grpVerteilung"
        Me.grpVerteilung.Size = New System.Drawing.Size(860, 207)
        Me.grpVerteilung.Text = "Verteilung der Fischlängen"
        '
        'itemMasseKgGesamt
        '
        Me.itemMasseKgGesamt.Control = Me.txtMasseKgGesamt
        Me.itemMasseKgGesamt.Location = New System.Drawing.Point(0, 0)
        Me.itemMasseKgGesamt.Name = "itemMasseKgGesamt"
        Me.itemMasseKgGesamt.Size = New System.Drawing.Size(410, 25)
        Me.itemMasseKgGesamt.Text = "&Gesamtgewicht"
        '
        'itemGrenzlaenge
        '
        Me.itemGrenzlaenge.Control = Me.txtGrenzlaenge
        Me.itemGrenzlaenge.Location = New System.Drawing.Point(0, 25)
        Me.itemGrenzlaenge.Name = "itemGrenzlaenge"
        Me.itemGrenzlaenge.Size = New System.Drawing.Size(410, 25)
        Me.itemGrenzlaenge.Text = "Grenz&länge adult"
        '
        'itemAnzahlGesamt
        '
        Me.itemAnzahlGesamt.Control = Me.txtAnzahlGesamt
        Me.itemAnzahlGesamt.Location = New System.Drawing.Point(0, 50)
        Me.itemAnzahlGesamt.Name = "itemAnzahlGesamt"
        Me.itemAnzahlGesamt.Size = New System.Drawing.Size(410, 25)
        Me.itemAnzahlGesamt.Text = "Anzahl ge&samt"
        '
        'itemAnzahlGesamtAdultJuvenil
        '
        Me.itemAnzahlGesamtAdultJuvenil.Control = Me.txtAnzahlGesamtAdultJuvenil
        Me.itemAnzahlGesamtAdultJuvenil.Location = New System.Drawing.Point(0, 75)
        Me.itemAnzahlGesamtAdultJuvenil.Name = "itemAnzahlGesamtAdultJuvenil"
        Me.itemAnzahlGesamtAdultJuvenil.Size = New System.Drawing.Size(410, 25)
        Me.itemAnzahlGesamtAdultJuvenil.Text = "Anzahl adult / &juvenil"
        '
        'itemAnzahlMaennlich
        '
        Me.itemAnzahlMaennlich.Control = Me.txtAnzahlMaennlich
        Me.itemAnzahlMaennlich.Location = New System.Drawing.Point(0, 100)
        Me.itemAnzahlMaennlich.Name = "itemAnzahlMaennlich"
        Me.itemAnzahlMaennlich.Size = New System.Drawing.Size(410, 25)
        Me.itemAnzahlMaennlich.Text = "Anzahl &männlich"
        '
        'itemAnzahlWeiblich
        '
        Me.itemAnzahlWeiblich.Control = Me.txtAnzahlWeiblich
        Me.itemAnzahlWeiblich.Location = New System.Drawing.Point(0, 125)
        Me.itemAnzahlWeiblich.Name = "itemAnzahlWeiblich"
        Me.itemAnzahlWeiblich.Size = New System.Drawing.Size(410, 25)
        Me.itemAnzahlWeiblich.Text = "Anzahl &weiblich"
        '
        'spaceBeobachtung
        '
        Me.spaceBeobachtung.AllowHotTrack = False
        Me.spaceBeobachtung.Location = New System.Drawing.Point(0, 150)
        Me.spaceBeobachtung.Name = "spaceBeobachtung"
        Me.spaceBeobachtung.Size = New System.Drawing.Size(410, 10)
        '
        'itemVerhalten
        '
        Me.itemVerhalten.Control = Me.txtVerhalten
        Me.itemVerhalten.Location = New System.Drawing.Point(0, 0)
        Me.itemVerhalten.Name = "itemVerhalten"
        Me.itemVerhalten.Size = New System.Drawing.Size(410, 25)
        Me.itemVerhalten.Text = "&Verhalten"
        '
        'itemQualitaet
        '
        Me.itemQualitaet.Control = Me.txtQualitaet
        Me.itemQualitaet.Location = New System.Drawing.Point(0, 25)
        Me.itemQualitaet.Name = "itemQualitaet"
        Me.itemQualitaet.Size = New System.Drawing.Size(410, 25)
        Me.itemQualitaet.Text = "&Qualität"
        '
        'itemReproduktion
        '
        Me.itemReproduktion.Control = Me.txtReproduktion
        Me.itemReproduktion.Location = New System.Drawing.Point(0, 50)
        Me.itemReproduktion.Name = "itemReproduktion"
        Me.itemReproduktion.Size = New System.Drawing.Size(410, 25)
        Me.itemReproduktion.Text = "&Reproduktion"
        '
        'itemBemerkung
        '
        Me.itemBemerkung.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemBemerkung.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 75)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(410, 75)
        Me.itemBemerkung.Text = "&Bemerkung"
        Me.itemBemerkung.MinSize = New System.Drawing.Size(0, 60)
        Me.itemBemerkung.MaxSize = System.Drawing.Size.Empty
        Me.itemBemerkung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        '
        'itemAnzahl_01
        '
        Me.itemAnzahl_01.Control = Me.txtAnzahl_01
        Me.itemAnzahl_01.Location = New System.Drawing.Point(0, 0)
        Me.itemAnzahl_01.Name = "itemAnzahl_01"
        Me.itemAnzahl_01.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_01.Text = "1 cm"
        '
        'itemAnzahl_02
        '
        Me.itemAnzahl_02.Control = Me.txtAnzahl_02
        Me.itemAnzahl_02.Location = New System.Drawing.Point(0, 25)
        Me.itemAnzahl_02.Name = "itemAnzahl_02"
        Me.itemAnzahl_02.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_02.Text = "2 cm"
        '
        'itemAnzahl_03
        '
        Me.itemAnzahl_03.Control = Me.txtAnzahl_03
        Me.itemAnzahl_03.Location = New System.Drawing.Point(0, 50)
        Me.itemAnzahl_03.Name = "itemAnzahl_03"
        Me.itemAnzahl_03.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_03.Text = "3 cm"
        '
        'itemAnzahl_04
        '
        Me.itemAnzahl_04.Control = Me.txtAnzahl_04
        Me.itemAnzahl_04.Location = New System.Drawing.Point(0, 75)
        Me.itemAnzahl_04.Name = "itemAnzahl_04"
        Me.itemAnzahl_04.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_04.Text = "4 cm"
        '
        'itemAnzahl_05
        '
        Me.itemAnzahl_05.Control = Me.txtAnzahl_05
        Me.itemAnzahl_05.Location = New System.Drawing.Point(0, 100)
        Me.itemAnzahl_05.Name = "itemAnzahl_05"
        Me.itemAnzahl_05.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_05.Text = "5 cm"
        '
        'itemAnzahl_06
        '
        Me.itemAnzahl_06.Control = Me.txtAnzahl_06
        Me.itemAnzahl_06.Location = New System.Drawing.Point(0, 125)
        Me.itemAnzahl_06.Name = "itemAnzahl_06"
        Me.itemAnzahl_06.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_06.Text = "6 cm"
        '
        'itemAnzahl_07
        '
        Me.itemAnzahl_07.Control = Me.txtAnzahl_07
        Me.itemAnzahl_07.Location = New System.Drawing.Point(0, 150)
        Me.itemAnzahl_07.Name = "itemAnzahl_07"
        Me.itemAnzahl_07.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_07.Text = "7 cm"
        '
        'itemAnzahl_08
        '
        Me.itemAnzahl_08.Control = Me.txtAnzahl_08
        Me.itemAnzahl_08.Location = New System.Drawing.Point(0, 175)
        Me.itemAnzahl_08.Name = "itemAnzahl_08"
        Me.itemAnzahl_08.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_08.Text = "8 cm"
        '
        'itemAnzahl_09
        '
        Me.itemAnzahl_09.Control = Me.txtAnzahl_09
        Me.itemAnzahl_09.Location = New System.Drawing.Point(0, 200)
        Me.itemAnzahl_09.Name = "itemAnzahl_09"
        Me.itemAnzahl_09.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_09.Text = "9 cm"
        '
        'itemAnzahl_10
        '
        Me.itemAnzahl_10.Control = Me.txtAnzahl_10
        Me.itemAnzahl_10.Location = New System.Drawing.Point(0, 225)
        Me.itemAnzahl_10.Name = "itemAnzahl_10"
        Me.itemAnzahl_10.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_10.Text = "10 cm"
        '
        'itemAnzahl_11
        '
        Me.itemAnzahl_11.Control = Me.txtAnzahl_11
        Me.itemAnzahl_11.Location = New System.Drawing.Point(0, 0)
        Me.itemAnzahl_11.Name = "itemAnzahl_11"
        Me.itemAnzahl_11.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_11.Text = "11 cm"
        '
        'itemAnzahl_12
        '
        Me.itemAnzahl_12.Control = Me.txtAnzahl_12
        Me.itemAnzahl_12.Location = New System.Drawing.Point(0, 25)
        Me.itemAnzahl_12.Name = "itemAnzahl_12"
        Me.itemAnzahl_12.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_12.Text = "12 cm"
        '
        'itemAnzahl_13
        '
        Me.itemAnzahl_13.Control = Me.txtAnzahl_13
        Me.itemAnzahl_13.Location = New System.Drawing.Point(0, 50)
        Me.itemAnzahl_13.Name = "itemAnzahl_13"
        Me.itemAnzahl_13.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_13.Text = "13 cm"
        '
        'itemAnzahl_14
        '
        Me.itemAnzahl_14.Control = Me.txtAnzahl_14
        Me.itemAnzahl_14.Location = New System.Drawing.Point(0, 75)
        Me.itemAnzahl_14.Name = "itemAnzahl_14"
        Me.itemAnzahl_14.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_14.Text = "14 cm"
        '
        'itemAnzahl_15
        '
        Me.itemAnzahl_15.Control = Me.txtAnzahl_15
        Me.itemAnzahl_15.Location = New System.Drawing.Point(0, 100)
        Me.itemAnzahl_15.Name = "itemAnzahl_15"
        Me.itemAnzahl_15.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_15.Text = "15 cm"
        '
        'itemAnzahl_16
        '
        Me.itemAnzahl_16.Control = Me.txtAnzahl_16
        Me.itemAnzahl_16.Location = New System.Drawing.Point(0, 125)
        Me.itemAnzahl_16.Name = "itemAnzahl_16"
        Me.itemAnzahl_16.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_16.Text = "16 cm"
        '
        'itemAnzahl_17
        '
        Me.itemAnzahl_17.Control = Me.txtAnzahl_17
        Me.itemAnzahl_17.Location = New System.Drawing.Point(0, 150)
        Me.itemAnzahl_17.Name = "itemAnzahl_17"
        Me.itemAnzahl_17.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_17.Text = "17 cm"
        '
        'itemAnzahl_18
        '
        Me.itemAnzahl_18.Control = Me.txtAnzahl_18
        Me.itemAnzahl_18.Location = New System.Drawing.Point(0, 175)
        Me.itemAnzahl_18.Name = "itemAnzahl_18"
        Me.itemAnzahl_18.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_18.Text = "18 cm"
        '
        'itemAnzahl_19
        '
        Me.itemAnzahl_19.Control = Me.txtAnzahl_19
        Me.itemAnzahl_19.Location = New System.Drawing.Point(0, 200)
        Me.itemAnzahl_19.Name = "itemAnzahl_19"
        Me.itemAnzahl_19.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_19.Text = "19 cm"
        '
        'itemAnzahl_20
        '
        Me.itemAnzahl_20.Control = Me.txtAnzahl_20
        Me.itemAnzahl_20.Location = New System.Drawing.Point(0, 225)
        Me.itemAnzahl_20.Name = "itemAnzahl_20"
        Me.itemAnzahl_20.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_20.Text = "20 cm"
        '
        'itemAnzahl_21
        '
        Me.itemAnzahl_21.Control = Me.txtAnzahl_21
        Me.itemAnzahl_21.Location = New System.Drawing.Point(0, 0)
        Me.itemAnzahl_21.Name = "itemAnzahl_21"
        Me.itemAnzahl_21.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_21.Text = "21 cm"
        '
        'itemAnzahl_22
        '
        Me.itemAnzahl_22.Control = Me.txtAnzahl_22
        Me.itemAnzahl_22.Location = New System.Drawing.Point(0, 25)
        Me.itemAnzahl_22.Name = "itemAnzahl_22"
        Me.itemAnzahl_22.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_22.Text = "22 cm"
        '
        'itemAnzahl_23
        '
        Me.itemAnzahl_23.Control = Me.txtAnzahl_23
        Me.itemAnzahl_23.Location = New System.Drawing.Point(0, 50)
        Me.itemAnzahl_23.Name = "itemAnzahl_23"
        Me.itemAnzahl_23.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_23.Text = "23 cm"
        '
        'itemAnzahl_24
        '
        Me.itemAnzahl_24.Control = Me.txtAnzahl_24
        Me.itemAnzahl_24.Location = New System.Drawing.Point(0, 75)
        Me.itemAnzahl_24.Name = "itemAnzahl_24"
        Me.itemAnzahl_24.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_24.Text = "24 cm"
        '
        'itemAnzahl_25
        '
        Me.itemAnzahl_25.Control = Me.txtAnzahl_25
        Me.itemAnzahl_25.Location = New System.Drawing.Point(0, 100)
        Me.itemAnzahl_25.Name = "itemAnzahl_25"
        Me.itemAnzahl_25.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_25.Text = "25 cm"
        '
        'itemAnzahl_26
        '
        Me.itemAnzahl_26.Control = Me.txtAnzahl_26
        Me.itemAnzahl_26.Location = New System.Drawing.Point(0, 125)
        Me.itemAnzahl_26.Name = "itemAnzahl_26"
        Me.itemAnzahl_26.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_26.Text = "26 cm"
        '
        'itemAnzahl_27
        '
        Me.itemAnzahl_27.Control = Me.txtAnzahl_27
        Me.itemAnzahl_27.Location = New System.Drawing.Point(0, 150)
        Me.itemAnzahl_27.Name = "itemAnzahl_27"
        Me.itemAnzahl_27.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_27.Text = "27 cm"
        '
        'itemAnzahl_28
        '
        Me.itemAnzahl_28.Control = Me.txtAnzahl_28
        Me.itemAnzahl_28.Location = New System.Drawing.Point(0, 175)
        Me.itemAnzahl_28.Name = "itemAnzahl_28"
        Me.itemAnzahl_28.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_28.Text = "28 cm"
        '
        'itemAnzahl_29
        '
        Me.itemAnzahl_29.Control = Me.txtAnzahl_29
        Me.itemAnzahl_29.Location = New System.Drawing.Point(0, 200)
        Me.itemAnzahl_29.Name = "itemAnzahl_29"
        Me.itemAnzahl_29.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_29.Text = "29 cm"
        '
        'itemAnzahl_30
        '
        Me.itemAnzahl_30.Control = Me.txtAnzahl_30
        Me.itemAnzahl_30.Location = New System.Drawing.Point(0, 225)
        Me.itemAnzahl_30.Name = "itemAnzahl_30"
        Me.itemAnzahl_30.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_30.Text = "30 cm"
        '
        'itemAnzahl_31
        '
        Me.itemAnzahl_31.Control = Me.txtAnzahl_31
        Me.itemAnzahl_31.Location = New System.Drawing.Point(0, 0)
        Me.itemAnzahl_31.Name = "itemAnzahl_31"
        Me.itemAnzahl_31.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_31.Text = "31 cm"
        '
        'itemAnzahl_32
        '
        Me.itemAnzahl_32.Control = Me.txtAnzahl_32
        Me.itemAnzahl_32.Location = New System.Drawing.Point(0, 25)
        Me.itemAnzahl_32.Name = "itemAnzahl_32"
        Me.itemAnzahl_32.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_32.Text = "32 cm"
        '
        'itemAnzahl_33
        '
        Me.itemAnzahl_33.Control = Me.txtAnzahl_33
        Me.itemAnzahl_33.Location = New System.Drawing.Point(0, 50)
        Me.itemAnzahl_33.Name = "itemAnzahl_33"
        Me.itemAnzahl_33.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_33.Text = "33 cm"
        '
        'itemAnzahl_34
        '
        Me.itemAnzahl_34.Control = Me.txtAnzahl_34
        Me.itemAnzahl_34.Location = New System.Drawing.Point(0, 75)
        Me.itemAnzahl_34.Name = "itemAnzahl_34"
        Me.itemAnzahl_34.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_34.Text = "34 cm"
        '
        'itemAnzahl_35
        '
        Me.itemAnzahl_35.Control = Me.txtAnzahl_35
        Me.itemAnzahl_35.Location = New System.Drawing.Point(0, 100)
        Me.itemAnzahl_35.Name = "itemAnzahl_35"
        Me.itemAnzahl_35.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_35.Text = "35 cm"
        '
        'itemAnzahl_36
        '
        Me.itemAnzahl_36.Control = Me.txtAnzahl_36
        Me.itemAnzahl_36.Location = New System.Drawing.Point(0, 125)
        Me.itemAnzahl_36.Name = "itemAnzahl_36"
        Me.itemAnzahl_36.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_36.Text = "36 cm"
        '
        'itemAnzahl_37
        '
        Me.itemAnzahl_37.Control = Me.txtAnzahl_37
        Me.itemAnzahl_37.Location = New System.Drawing.Point(0, 150)
        Me.itemAnzahl_37.Name = "itemAnzahl_37"
        Me.itemAnzahl_37.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_37.Text = "37 cm"
        '
        'itemAnzahl_38
        '
        Me.itemAnzahl_38.Control = Me.txtAnzahl_38
        Me.itemAnzahl_38.Location = New System.Drawing.Point(0, 175)
        Me.itemAnzahl_38.Name = "itemAnzahl_38"
        Me.itemAnzahl_38.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_38.Text = "38 cm"
        '
        'itemAnzahl_39
        '
        Me.itemAnzahl_39.Control = Me.txtAnzahl_39
        Me.itemAnzahl_39.Location = New System.Drawing.Point(0, 200)
        Me.itemAnzahl_39.Name = "itemAnzahl_39"
        Me.itemAnzahl_39.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_39.Text = "39 cm"
        '
        'itemAnzahl_40
        '
        Me.itemAnzahl_40.Control = Me.txtAnzahl_40
        Me.itemAnzahl_40.Location = New System.Drawing.Point(0, 225)
        Me.itemAnzahl_40.Name = "itemAnzahl_40"
        Me.itemAnzahl_40.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_40.Text = "40 cm"
        '
        'itemAnzahl_40_45
        '
        Me.itemAnzahl_40_45.Control = Me.txtAnzahl_40_45
        Me.itemAnzahl_40_45.Location = New System.Drawing.Point(0, 0)
        Me.itemAnzahl_40_45.Name = "itemAnzahl_40_45"
        Me.itemAnzahl_40_45.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_40_45.Text = "41-45 cm"
        '
        'itemAnzahl_45_50
        '
        Me.itemAnzahl_45_50.Control = Me.txtAnzahl_45_50
        Me.itemAnzahl_45_50.Location = New System.Drawing.Point(0, 25)
        Me.itemAnzahl_45_50.Name = "itemAnzahl_45_50"
        Me.itemAnzahl_45_50.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_45_50.Text = "46-50 cm"
        '
        'itemAnzahl_50_55
        '
        Me.itemAnzahl_50_55.Control = Me.txtAnzahl_50_55
        Me.itemAnzahl_50_55.Location = New System.Drawing.Point(0, 50)
        Me.itemAnzahl_50_55.Name = "itemAnzahl_50_55"
        Me.itemAnzahl_50_55.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_50_55.Text = "51-55 cm"
        '
        'itemAnzahl_55_60
        '
        Me.itemAnzahl_55_60.Control = Me.txtAnzahl_55_60
        Me.itemAnzahl_55_60.Location = New System.Drawing.Point(0, 75)
        Me.itemAnzahl_55_60.Name = "itemAnzahl_55_60"
        Me.itemAnzahl_55_60.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_55_60.Text = "56-60 cm"
        '
        'itemAnzahl_60_70
        '
        Me.itemAnzahl_60_70.Control = Me.txtAnzahl_60_70
        Me.itemAnzahl_60_70.Location = New System.Drawing.Point(0, 100)
        Me.itemAnzahl_60_70.Name = "itemAnzahl_60_70"
        Me.itemAnzahl_60_70.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_60_70.Text = "61-70 cm"
        '
        'itemAnzahl_70_80
        '
        Me.itemAnzahl_70_80.Control = Me.txtAnzahl_70_80
        Me.itemAnzahl_70_80.Location = New System.Drawing.Point(0, 125)
        Me.itemAnzahl_70_80.Name = "itemAnzahl_70_80"
        Me.itemAnzahl_70_80.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_70_80.Text = "71-80 cm"
        '
        'itemAnzahl_80_90
        '
        Me.itemAnzahl_80_90.Control = Me.txtAnzahl_80_90
        Me.itemAnzahl_80_90.Location = New System.Drawing.Point(0, 150)
        Me.itemAnzahl_80_90.Name = "itemAnzahl_80_90"
        Me.itemAnzahl_80_90.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_80_90.Text = "81-90 cm"
        '
        'itemAnzahl_90_100
        '
        Me.itemAnzahl_90_100.Control = Me.txtAnzahl_90_100
        Me.itemAnzahl_90_100.Location = New System.Drawing.Point(0, 175)
        Me.itemAnzahl_90_100.Name = "itemAnzahl_90_100"
        Me.itemAnzahl_90_100.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_90_100.Text = "91-100 cm"
        '
        'itemAnzahl_100
        '
        Me.itemAnzahl_100.Control = Me.txtAnzahl_100
        Me.itemAnzahl_100.Location = New System.Drawing.Point(0, 200)
        Me.itemAnzahl_100.Name = "itemAnzahl_100"
        Me.itemAnzahl_100.Size = New System.Drawing.Size(170, 25)
        Me.itemAnzahl_100.Text = "> 100 cm"
        '
        'itemChart
        '
        Me.itemChart.Control = Me.ChartControl
        Me.itemChart.Location = New System.Drawing.Point(0, 0)
        Me.itemChart.Name = "itemChart"
        Me.itemChart.Size = New System.Drawing.Size(858, 175)
        Me.itemChart.TextVisible = False
        Me.itemChart.MinSize = New System.Drawing.Size(0, 120)
        Me.itemChart.MaxSize = System.Drawing.Size.Empty
        Me.itemChart.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen zum Speichern oder Verwerfen der Fangliste."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 717)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(880, 38)
        Me.FormFooter.TabIndex = 60
        '
        'frmEditFischkataster
        '
        Me.AccessibleDescription = "Dialog zum Erfassen der Fangliste einer Fischart."
        Me.AccessibleName = "Fangliste"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(880, 755)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MinimizeBox = False
        Me.Name = "frmEditFischkataster"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Beobachtung"
        CType(Me.spaceBeobachtung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_100, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_90_100, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_80_90, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_70_80, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_60_70, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_55_60, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_50_55, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_45_50, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_40_45, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemReproduktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQualitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerhalten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahlWeiblich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahlMaennlich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahlGesamtAdultJuvenil, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahlGesamt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGrenzlaenge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMasseKgGesamt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpVerteilung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFang5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFang4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFang3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFang2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFang1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFangliste, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpGruppe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBeobachtung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOben, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_100, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_90_100, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_80_90, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_70_80, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_60_70, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_55_60, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_50_55, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_45_50, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_40_45, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_09, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_08, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_07, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_06, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_05, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_04, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_03, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_02, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahl_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReproduktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQualitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVerhalten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahlWeiblich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahlMaennlich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahlGesamtAdultJuvenil, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnzahlGesamt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGrenzlaenge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMasseKgGesamt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
