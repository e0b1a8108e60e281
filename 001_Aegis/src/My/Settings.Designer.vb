Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.4.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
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

        ' The user settings the program reads through My.Settings.

        ''' <summary>Draws the backsight overlay's debug lines (debug builds only).</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property enable_backsight_debug() As Boolean
            Get
                Return CType(Me("enable_backsight_debug"), Boolean)
            End Get
            Set
                Me("enable_backsight_debug") = value
            End Set
        End Property

        ''' <summary>The line colour of the planned-hole overlay of the surveyed-holes import.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Blue")>
        Public Property PlannedHoleOverlayLineColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("PlannedHoleOverlayLineColor"), Global.System.Drawing.Color)
            End Get
            Set
                Me("PlannedHoleOverlayLineColor") = value
            End Set
        End Property

        ''' <summary>Makes the stope layout grid read-only (its rows' values are then refreshed from the rings).</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property Disable_Grid_Editing() As Boolean
            Get
                Return CType(Me("Disable_Grid_Editing"), Boolean)
            End Get
            Set
                Me("Disable_Grid_Editing") = value
            End Set
        End Property

        ''' <summary>Colours of the surveyed and planned holes (line, text, fill) in the surveyed-holes import's view.</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Red")>
        Public Property CADSurveyedHoleLineColorNET() As Global.System.Drawing.Color
            Get
                Return CType(Me("CADSurveyedHoleLineColorNET"), Global.System.Drawing.Color)
            End Get
            Set
                Me("CADSurveyedHoleLineColorNET") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Red")>
        Public Property CADSurveyedHoleTextColorNET() As Global.System.Drawing.Color
            Get
                Return CType(Me("CADSurveyedHoleTextColorNET"), Global.System.Drawing.Color)
            End Get
            Set
                Me("CADSurveyedHoleTextColorNET") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Red")>
        Public Property CADSurveyedHoleFillColorNET() As Global.System.Drawing.Color
            Get
                Return CType(Me("CADSurveyedHoleFillColorNET"), Global.System.Drawing.Color)
            End Get
            Set
                Me("CADSurveyedHoleFillColorNET") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Blue")>
        Public Property CADPlannedHoleLineColorNET() As Global.System.Drawing.Color
            Get
                Return CType(Me("CADPlannedHoleLineColorNET"), Global.System.Drawing.Color)
            End Get
            Set
                Me("CADPlannedHoleLineColorNET") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Blue")>
        Public Property CADPlannedHoleTextColorNET() As Global.System.Drawing.Color
            Get
                Return CType(Me("CADPlannedHoleTextColorNET"), Global.System.Drawing.Color)
            End Get
            Set
                Me("CADPlannedHoleTextColorNET") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Blue")>
        Public Property CADPlannedHoleFillColorNET() As Global.System.Drawing.Color
            Get
                Return CType(Me("CADPlannedHoleFillColorNET"), Global.System.Drawing.Color)
            End Get
            Set
                Me("CADPlannedHoleFillColorNET") = value
            End Set
        End Property

        ''' <summary>
        ''' Licence levels that let the reports of a ring set (22) or of a blast (66) be exported with them. The
        ''' licence grants them, not a setting: nothing here grants them.
        ''' </summary>
        Public ReadOnly Property LicLevel22() As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property LicLevel66() As Boolean
            Get
                Return False
            End Get
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")> _
        Friend ReadOnly Property Settings() As Global.Aegis.My.MySettings
            Get
                Return Global.Aegis.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
