Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.13.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "Funktion zum automatischen Speichern von My.Settings"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8091/MBCS_Cloud.asmx")>  _
        Public ReadOnly Property AK_MultiBaseCS_BaseClasses_MBCS_Cloud_Web_MBCS_Cloud() As String
            Get
                Return CType(Me("AK_MultiBaseCS_BaseClasses_MBCS_Cloud_Web_MBCS_Cloud"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://service.example/MBCS_Storage/v2/MBCS_Storage.asmx")>  _
        Public ReadOnly Property AK_MultiBaseCS_BaseClasses_MBCS_Storage_MBCS_Storage() As String
            Get
                Return CType(Me("AK_MultiBaseCS_BaseClasses_MBCS_Storage_MBCS_Storage"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8098/MBCS_Referenz.asmx")>  _
        Public ReadOnly Property AK_MultiBaseCS_BaseClasses_MBCS_Referenz_MBCS_Referenz() As String
            Get
                Return CType(Me("AK_MultiBaseCS_BaseClasses_MBCS_Referenz_MBCS_Referenz"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://service.example/MBCS_BirdBase.asmx")>  _
        Public ReadOnly Property AK_MultiBaseCS_BaseClasses_MBCS_BirdBase_MBCS_BirdBase() As String
            Get
                Return CType(Me("AK_MultiBaseCS_BaseClasses_MBCS_BirdBase_MBCS_BirdBase"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://service.example/MBCS_UploadFile.asmx")>  _
        Public ReadOnly Property AK_MultiBaseCS_BaseClasses_MBCS_UploadFile_MBCS_UploadFile() As String
            Get
                Return CType(Me("AK_MultiBaseCS_BaseClasses_MBCS_UploadFile_MBCS_UploadFile"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://service.example/MBCS_User_License/v3/MBCS_User_License.asmx")>  _
        Public ReadOnly Property AK_MultiBaseCS_BaseClasses_MBCS_User_License_MBCS_User_License() As String
            Get
                Return CType(Me("AK_MultiBaseCS_BaseClasses_MBCS_User_License_MBCS_User_License"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://service.example/MBCS_TableStorage.asmx")>  _
        Public ReadOnly Property AK_MultiBaseCS_BaseClasses_MBCS_TableStorage_MBCS_TableStorage() As String
            Get
                Return CType(Me("AK_MultiBaseCS_BaseClasses_MBCS_TableStorage_MBCS_TableStorage"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://service.example/MBCS_User_Account.asmx")>  _
        Public ReadOnly Property AK_MultiBaseCS_BaseClasses_MBCS_User_Account_MBCS_User_Account() As String
            Get
                Return CType(Me("AK_MultiBaseCS_BaseClasses_MBCS_User_Account_MBCS_User_Account"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://service.example/MBCS_SendMail.asmx")>  _
        Public ReadOnly Property AK_MultiBaseCS_BaseClasses_MBCS_SendMail_MBCS_SendMail() As String
            Get
                Return CType(Me("AK_MultiBaseCS_BaseClasses_MBCS_SendMail_MBCS_SendMail"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://service.example/mbcs_update.asmx")>  _
        Public ReadOnly Property AK_MultiBaseCS_BaseClasses_MBCS_Update_MBCS_Update() As String
            Get
                Return CType(Me("AK_MultiBaseCS_BaseClasses_MBCS_Update_MBCS_Update"),String)
            End Get
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.NORNERIO.MultiBaseCS.BaseClasses.My.MySettings
            Get
                Return Global.NORNERIO.MultiBaseCS.BaseClasses.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
