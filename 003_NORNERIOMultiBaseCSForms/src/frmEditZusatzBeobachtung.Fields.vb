Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls

Partial Public Class frmEditZusatzBeobachtung
	Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

#Region "Validatoren"
	''' <summary>
	''' No member uses 10035, so the codes are not contiguous and a field cannot be derived from
	''' an offset from 10001.
	''' </summary>
	' set aside: an empty repeat of txtDatum_Validating (frmEditZusatzBeobachtung.ArtComboContextMenu.vb), which the date field's Validating runs
	' Private Sub txtDatum_Validating() Handles Me.Validating
	' End Sub
#End Region

	Private Enum eFields As Integer
		Art = 10001
		Datum = 10002
		Jahr = 10003
		Beobachter = 10004
		Bestimmer = 10005
		WeitereBeobachter = 10006
		Nachweistyp = 10007
		Reproduktion = 10008
		Einheit = 10009
		Anzahl_Min = 10010
		Anzahl_Adult = 10011
		Anzahl_Juvenil = 10012
		Details = 10013
		Bemerkung = 10014
		Revierstatus = 10015
		Besatz = 10016
		Anzahl_Totfunde_Adult = 10017
		Anzahl_Totfunde_Juvenil = 10018
		Anzahl_Geschaetzt_Adult = 10019
		Anzahl_Geschaetzt_Juvenil = 10020
		Anzahl_Geschaetzt_Gesamt = 10021
		Flag_Aggregiert = 10022
		Quartiertyp = 10023
		Habitat = 10024
		Material = 10025
		Anzahl_Maennlich = 10026
		Anzahl_Weiblich = 10027
		Anzahl_Wiederfunde_Maennlich = 10028
		Anzahl_Wiederfunde_Weiblich = 10029
		Ringnummer = 10030
		Unterarmlaenge = 10031
		Laenge_5_Finger = 10032
		Daumenlaenge = 10033
		Masse = 10034
		Qualitaet = 10036
		''' <summary>
		''' The number in each UF name does not match its code (UF_55 is 10037), so look up
		''' members by name, never by arithmetic.
		''' </summary>
		UF_55 = 10037
		UF_56 = 10038
		UF_57 = 10039
		UF_58 = 10040
		UF_59 = 10041
		UF_60 = 10042
		UF_61 = 10043
		UF_62 = 10044
		UF_63 = 10045
		Herkunft = 10046
		Quelle = 10047
		FundTyp = 10048
		GenauigkeitAnzahl = 10049
		Anzahl_Max = 10050
		Verhalten = 10051
	End Enum

End Class
