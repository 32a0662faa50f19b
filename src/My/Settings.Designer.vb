Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "Funcionalidad para autoguardar de My.Settings"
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
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ConfigTreeView() As String
            Get
                Return CType(Me("ConfigTreeView"),String)
            End Get
            Set
                Me("ConfigTreeView") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ClavesEstaciones() As String
            Get
                Return CType(Me("ClavesEstaciones"),String)
            End Get
            Set
                Me("ClavesEstaciones") = value
            End Set
        End Property
        
        'Binary: stored as text, the value is read back trimmed and the first window title loses its leading space.
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(""),  _
         Global.System.Configuration.SettingsSerializeAsAttribute(Global.System.Configuration.SettingsSerializeAs.Binary)>  _
        Public Property ConfigFormsMDI() As String
            Get
                Return CType(Me("ConfigFormsMDI"),String)
            End Get
            Set
                Me("ConfigFormsMDI") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property setMetroTileColorTable() As Global.DevComponents.DotNetBar.Metro.ColorTables.MetroTileColorTable
            Get
                Return CType(Me("setMetroTileColorTable"),Global.DevComponents.DotNetBar.Metro.ColorTables.MetroTileColorTable)
            End Get
            Set
                Me("setMetroTileColorTable") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("OfficeMobile2014")>  _
        Public Property setManagerStyle() As Global.DevComponents.DotNetBar.eStyle
            Get
                Return CType(Me("setManagerStyle"),Global.DevComponents.DotNetBar.eStyle)
            End Get
            Set
                Me("setManagerStyle") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("ControlDarkDark")>  _
        Public Property FondoAzul() As Global.System.Drawing.Color
            Get
                Return CType(Me("FondoAzul"),Global.System.Drawing.Color)
            End Get
            Set
                Me("FondoAzul") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute(", ")>  _
        Public Property setMetroColores() As Global.DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters
            Get
                Return CType(Me("setMetroColores"),Global.DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters)
            End Get
            Set
                Me("setMetroColores") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property setBaseColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("setBaseColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("setBaseColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property setCanvasColor() As Global.System.Drawing.Color
            Get
                Return CType(Me("setCanvasColor"),Global.System.Drawing.Color)
            End Get
            Set
                Me("setCanvasColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property setNameColor() As String
            Get
                Return CType(Me("setNameColor"),String)
            End Get
            Set
                Me("setNameColor") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ConfigFechaIni() As Date
            Get
                Return CType(Me("ConfigFechaIni"),Date)
            End Get
            Set
                Me("ConfigFechaIni") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ConfigFechaFin() As Date
            Get
                Return CType(Me("ConfigFechaFin"),Date)
            End Get
            Set
                Me("ConfigFechaFin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ConfigHastaAhora() As Boolean
            Get
                Return CType(Me("ConfigHastaAhora"),Boolean)
            End Get
            Set
                Me("ConfigHastaAhora") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ProveedorConexion() As String
            Get
                Return CType(Me("ProveedorConexion"),String)
            End Get
            Set
                Me("ProveedorConexion") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("30")>  _
        Public Property TiempoMuestreo() As Integer
            Get
                Return CType(Me("TiempoMuestreo"),Integer)
            End Get
            Set
                Me("TiempoMuestreo") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ConfigSuperGrid() As String
            Get
                Return CType(Me("ConfigSuperGrid"),String)
            End Get
            Set
                Me("ConfigSuperGrid") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ConfLimitesGraf_Usuario() As String
            Get
                Return CType(Me("ConfLimitesGraf_Usuario"),String)
            End Get
            Set
                Me("ConfLimitesGraf_Usuario") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property NoMostrarGraficasVacias() As Boolean
            Get
                Return CType(Me("NoMostrarGraficasVacias"),Boolean)
            End Get
            Set
                Me("NoMostrarGraficasVacias") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CadenaConexion() As String
            Get
                Return CType(Me("CadenaConexion"),String)
            End Get
            Set
                Me("CadenaConexion") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Empty")>  _
        Public Property ProveedorMapa() As String
            Get
                Return CType(Me("ProveedorMapa"),String)
            End Get
            Set
                Me("ProveedorMapa") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property LimitesAutomaticos() As Boolean
            Get
                Return CType(Me("LimitesAutomaticos"),Boolean)
            End Get
            Set
                Me("LimitesAutomaticos") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property CentrosZonasEstaciones() As String
            Get
                Return CType(Me("CentrosZonasEstaciones"),String)
            End Get
            Set
                Me("CentrosZonasEstaciones") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.MivaTia.My.MySettings
            Get
                Return Global.MivaTia.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
