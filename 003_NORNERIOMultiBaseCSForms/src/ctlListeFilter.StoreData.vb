' Saves the current contents of the list filter control's visible fields through the application's
' registry helper so they can be stored between sessions. Each filter field owns one fixed key,
' "Value_1" through "Value_39", and four fields also store their Tag under "Tag_N" with the same
' number. All keys share one section name and are grouped by the application title. Hidden fields
' are skipped, so whatever was saved for them earlier stays in place. The database path is written
' last on every call, and Application must be assigned before StoreData runs because every write
' reads from it.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Interfaces

Partial Public Class ctlListeFilter
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Section name used by every write in StoreData; changing it means values saved under the old
    ''' name are no longer found under the new one.
    ''' </summary>
    Private Const cRegistryName As String = "Forms.ctlListeFilter"

    ''' <summary>
    ''' This must be set before StoreData runs. Every write goes through its NetObjects.Registry,
    ''' Version.AppTitle and Database.
    ''' </summary>
    ' set aside: repeats the Application property of ctlListeFilter.PropertiesInit.vb
    ' Public Property Application As clsApplication

    Private Sub StoreData()

        ' IsVisible gates each field, so only fields currently shown in the filter are persisted.
        ' A hidden field's earlier saved value is neither overwritten nor cleared.
        If Me.IsVisible(eFilterFields.Art) = True Then
            ' The integer is converted to text by the & operator, so "Value_" & 1 yields the key
            ' "Value_1".
            Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 1, Me.txtArt.Value)
            ' NZ substitutes an empty string when Tag is Nothing, so an unset Tag is saved as ""
            ' under "Tag_1" rather than passing Nothing to the save call.
            Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Tag_" & 1, clsGlobalFunctions.NZ(Me.txtArt.Tag, ""))
        End If
        ' Gruppe follows the same value-plus-tag pattern as Art, with index 2 shared by both keys.
        If Me.IsVisible(eFilterFields.Gruppe) = True Then
            Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 2, Me.txtGruppe.Value)
            Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Tag_" & 2, clsGlobalFunctions.NZ(Me.txtGruppe.Tag, ""))
        End If
        ' Datum and the single-line writes that follow store only the Value, with no Tag key for
        ' their index.
        If Me.IsVisible(eFilterFields.Datum) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 3, Me.txtDatum.Value)
        If Me.IsVisible(eFilterFields.Jahr) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 4, Me.txtJahr.Value)
        If Me.IsVisible(eFilterFields.Ortsbezeichnung) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 5, Me.txtOrtsbezeichnung.Value)
        ' Ortszuordnung is the third field that saves a Tag; both of its keys use index 6.
        If Me.IsVisible(eFilterFields.Ortszuordnung) = True Then
            Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 6, Me.txtOrtszuordnung.Value)
            Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Tag_" & 6, clsGlobalFunctions.NZ(Me.txtOrtszuordnung.Tag, ""))
        End If
        ' The visibility check uses the RaeumlicheEinheit filter field while the data comes from
        ' txtAdministrativeEinheit. Index 7 is tied to this filter field, whatever the control is
        ' called.
        If Me.IsVisible(eFilterFields.RaeumlicheEinheit) = True Then
            Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 7, Me.txtAdministrativeEinheit.Value)
            Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Tag_" & 7, clsGlobalFunctions.NZ(Me.txtAdministrativeEinheit.Tag, ""))
        End If
        If Me.IsVisible(eFilterFields.Beobachter) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 8, Me.txtBeobachter.Value)
        If Me.IsVisible(eFilterFields.Nachweistyp) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 9, Me.txtNachweisTyp.Value)
        If Me.IsVisible(eFilterFields.Qualitaet) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 10, Me.txtQualitaet.Value)
        If Me.IsVisible(eFilterFields.Herkunft) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 11, Me.txtHerkunft.Value)
        If Me.IsVisible(eFilterFields.Einheit) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 12, Me.txtEinheit.Value)
        ' The indices run from 1 to 39 with each number used exactly once. A new field needs an
        ' unused number, and reusing one would overwrite another field's saved value.
        If Me.IsVisible(eFilterFields.Zusatzmodul) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 13, Me.txtZusatzmodul.Value)
        If Me.IsVisible(eFilterFields.Bestimmer) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 14, Me.txtBestimmer.Value)
        If Me.IsVisible(eFilterFields.Reproduktion) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 15, Me.txtReproduktion.Value)
        If Me.IsVisible(eFilterFields.Verhalten) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 16, Me.txtVerhalten.Value)
        If Me.IsVisible(eFilterFields.Quelle) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 17, Me.txtQuelle.Value)
        If Me.IsVisible(eFilterFields.Sammlung) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 18, Me.txtSammlung.Value)
        If Me.IsVisible(eFilterFields.Herausgabe) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 19, Me.txtHerausgabe.Value)
        If Me.IsVisible(eFilterFields.Verwendung) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 20, Me.txtVerwendung.Value)
        If Me.IsVisible(eFilterFields.WeitereBeobachter) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 21, Me.txtWeitereBeobachter.Value)
        ' MTB is stored under index 22 like the other plain value fields.
        If Me.IsVisible(eFilterFields.MTB) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 22, Me.txtMTB.Value)
        If Me.IsVisible(eFilterFields.Toleranz) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 23, Me.txtToleranz.Value)
        If Me.IsVisible(eFilterFields.Biotop) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 24, Me.txtBiotop.Value)
        If Me.IsVisible(eFilterFields.Quartier) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 25, Me.txtQuartier.Value)
        If Me.IsVisible(eFilterFields.Region) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 26, Me.txtRegion.Value)
        ' Geschlecht is written before Fundtyp but keeps index 28, while Fundtyp keeps 27. The key
        ' comes from the literal number, not the order of the lines, so reordering these lines
        ' changes nothing stored. Changing a number moves the value to another key.
        If Me.IsVisible(eFilterFields.Geschlecht) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 28, Me.txtGeschlecht.Value)
        If Me.IsVisible(eFilterFields.Fundtyp) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 27, Me.txtFundtyp.Value)
        If Me.IsVisible(eFilterFields.Bemerkung) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 29, Me.txtBemerkung.Value)
        ' The four Anzahl fields before Anzahl_Bluehend use consecutive indices 30 to 33, each
        ' saved only when its own field is visible.
        If Me.IsVisible(eFilterFields.Anzahl_Min) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 30, Me.txtAnzahl_Min.Value)
        If Me.IsVisible(eFilterFields.Anzahl_Max) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 31, Me.txtAnzahl_Max.Value)
        If Me.IsVisible(eFilterFields.Anzahl_Maennlich) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 32, Me.txtAnzahl_Maennlich.Value)
        If Me.IsVisible(eFilterFields.Anzahl_Weiblich) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 33, Me.txtAnzahl_Weiblich.Value)
        If Me.IsVisible(eFilterFields.Anzahl_Bluehend) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 34, Me.txtAnzahl_Bluehend.Value)
        If Me.IsVisible(eFilterFields.Anzahl_NichtBluehend) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 35, Me.txtAnzahl_NichtBluehend.Value)
        ' GeprueftAm uses index 37 and GeprueftVon uses 36, the same order-versus-number case as
        ' Geschlecht and Fundtyp.
        If Me.IsVisible(eFilterFields.GeprueftAm) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 37, Me.txtGeprueftAm.Value)
        If Me.IsVisible(eFilterFields.GeprueftVon) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 36, Me.txtGeprueftVon.Value)
        If Me.IsVisible(eFilterFields.GeprueftInfo) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 38, Me.txtGeprueftInfo.Value)
        ' The Filtermarkierung field takes its value from txtFlagFilter and uses the last index,
        ' 39.
        If Me.IsVisible(eFilterFields.Filtermarkierung) = True Then Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Value_" & 39, Me.txtFlagFilter.Value)
        ' This write has no visibility check, so it runs on every call, even when every filter
        ' field is hidden. It records the database path in the same section as the filter values.
        Me.Application.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "DataBasePath", Me.Application.Database.DataBasePath)

    End Sub

End Class
