' Writes the in-memory configuration items into tblApplicationConfig for one ID_Config, then
' reloads from the table, and releases the held data table and item list on dispose. Each item is
' matched to an existing non-deleted row by a key that depends on its config type, with text
' compared case-insensitively. Used items either get their value updated or are inserted with a
' new negative ID. Unused items are flagged deleted if their ID is positive, or removed outright
' if it is negative. Every write sets Flag_Sync to 0.
Imports DevExpress.Utils

Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls

Partial Public Class clsApplicationConfigItems

#Region "Variables"
#End Region


#Region "Write Config To Referenz"
    ''' <summary>
    ''' Returns True once all items are processed; no path in the method returns False.
    ''' </summary>
    Public Function WriteConfigToReferenz(oCnn As Object, ID_Config As Integer) As Boolean
        Dim oSb As New Text.StringBuilder
        Dim lID_ApplicationConfig As Integer = 0
        Dim sValue As String

        For Each oItem As clsApplicationConfigItem In ApplicationConfigItems
            Select Case oItem.ID_ConfigType
                Case eApplicationConfigType.AppSetting
                    ' Single quotes are doubled so the text can sit inside a SQL literal, and both
                    ' sides are uppercased so the match ignores case. NZ turns "no row found" into
                    ' 0.
                    lID_ApplicationConfig = NZ(Application.NetObjects.Access.DLookup(oCnn, "ID_ApplicationConfig", "tblApplicationConfig",
                                               "ID_Config=" & ID_Config & " And ID_ConfigType=" & oItem.ID_ConfigType & " And" &
                                               " UPPER(RegistrySection)=UPPER('" & oItem.RegistrySection.Trim.ToUpper.Replace("'", "''") & "') AND" &
                                               " UPPER(RegistryKey)=UPPER('" & oItem.RegistryKey.Trim.ToUpper.Replace("'", "''") & "') AND" &
                                               " Flag_Deleted=0"), 0)
                Case eApplicationConfigType.FormSetting
                    lID_ApplicationConfig = NZ(Application.NetObjects.Access.DLookup(oCnn, "ID_ApplicationConfig", "tblApplicationConfig",
                                               "ID_Config=" & ID_Config & " AND ID_ConfigType=" & oItem.ID_ConfigType & " AND" &
                                               " UPPER(RegistryFormName)=UPPER('" & oItem.RegistryFormName.Trim.ToUpper.Replace("'", "''") & "') AND" &
                                               " UPPER(RegistryKey)=UPPER('" & oItem.RegistryKey.Trim.ToUpper.Replace("'", "''") & "') AND" &
                                               " Flag_Deleted=0"), 0)
                ' Parameter items are matched by their numeric ID_Parameter alone, without
                ' section, form name or key.
                Case eApplicationConfigType.Parameter
                    lID_ApplicationConfig = NZ(Application.NetObjects.Access.DLookup(oCnn, "ID_ApplicationConfig", "tblApplicationConfig",
                                               "ID_Config=" & ID_Config & " AND ID_ConfigType=" & oItem.ID_ConfigType & " AND" &
                                               " ID_Parameter=" & oItem.ID_Parameter & " AND" &
                                               " Flag_Deleted=0"), 0)
            End Select

            If oItem.IsUseItem Then
                ' Any nonzero ID counts as found, including negative IDs from earlier inserts.
                If lID_ApplicationConfig Then
                    ' Update Item
                    sValue = NZ(Application.NetObjects.Access.DLookup(oCnn, "ConfigValue", "tblApplicationConfig",
                                            "ID_ApplicationConfig=" & lID_ApplicationConfig), "")
                    ' The values are compared trimmed and lowercased, so "Abc " against "abc"
                    ' causes no update.
                    If sValue.Trim.ToLower <> oItem.ConfigValue.Trim.ToLower Then
                        Application.NetObjects.Access.Execute(oCnn, "UPDATE tblApplicationConfig SET " &
                                                 "Flag_Sync=0, " &
                                                 "ConfigValue=" & FormatValue(oItem.ConfigValue) &
                                                 " WHERE ID_ApplicationConfig=" & lID_ApplicationConfig)
                    End If
                Else
                    ' Den kleinsten negativen Wert holen und um 1 verringern
                    lID_ApplicationConfig = NZ(Application.NetObjects.Access.DMin(oCnn, "ID_ApplicationConfig", "tblApplicationConfig"), 0)
                    ' New rows get IDs below the current minimum. A minimum of -5 gives -6. A
                    ' minimum of 12, or an empty table (NZ gives 0), gives -1 after the clamp.
                    lID_ApplicationConfig -= 1
                    If lID_ApplicationConfig > -1 Then lID_ApplicationConfig = -1

                    oSb.Clear()
                    oSb.Append("INSERT INTO tblApplicationConfig (ID_ApplicationConfig,ID_Config,ID_ConfigType,RegistrySection,RegistryFormName,RegistryKey,")
                    oSb.Append("ID_Parameter,ConfigValue,Flag_Sync,Flag_Deleted) VALUES (")
                    oSb.Append(lID_ApplicationConfig & "," & ID_Config & "," & oItem.ID_ConfigType & "," & FormatValue(oItem.RegistrySection) & ",")
                    ' All key columns and ID_Parameter are written whatever the config type,
                    ' although lookups use only the ones for that type.
                    oSb.Append(FormatValue(oItem.RegistryFormName) & "," & FormatValue(oItem.RegistryKey) & "," & oItem.ID_Parameter & ",")
                    ' The new row starts with Flag_Sync=0 and Flag_Deleted=0.
                    oSb.Append(FormatValue(oItem.ConfigValue) & ",0,0)")

                    Application.NetObjects.Access.Execute(oCnn, oSb.ToString)
                End If
            Else
                ' A positive ID is only flagged deleted, while a negative ID, as created by the
                ' insert branch, is deleted from the table. An ID of 0 (not found) changes
                ' nothing.
                If lID_ApplicationConfig > 0 Then
                    ' Update Item (Delete)
                    Application.NetObjects.Access.Execute(oCnn, "UPDATE tblApplicationConfig SET Flag_Sync=0, Flag_Deleted=1 WHERE ID_ApplicationConfig=" & lID_ApplicationConfig)
                ElseIf lID_ApplicationConfig < 0 Then
                    ' delete Item (new Item)
                    Application.NetObjects.Access.Execute(oCnn, "DELETE FROM tblApplicationConfig WHERE ID_ApplicationConfig=" & lID_ApplicationConfig)
                End If
            End If
        Next

        ' Reloads the items from the table for this ID_Config after all writes.
        LoadConfigFromReferenz(oCnn, ID_Config)

        Return True
    End Function
#End Region

#Region "Destructor / Dispose"
    ''' <summary>
    ''' The null checks let Dispose run more than once. Afterwards both _DataTable and
    ''' ApplicationConfigItems are Nothing, so the items cannot be used again.
    ''' </summary>
    Public Sub Dispose()

        If _DataTable IsNot Nothing Then
            _DataTable.Dispose()
        End If
        _DataTable = Nothing

        If ApplicationConfigItems IsNot Nothing Then
            ApplicationConfigItems.Clear()
        End If
        ApplicationConfigItems = Nothing

    End Sub
#End Region

End Class
