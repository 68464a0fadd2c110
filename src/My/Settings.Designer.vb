Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "12.0.0.0"),  _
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
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property setzoom() As Boolean
            Get
                Return CType(Me("setzoom"),Boolean)
            End Get
            Set
                Me("setzoom") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property setmode() As Integer
            Get
                Return CType(Me("setmode"),Integer)
            End Get
            Set
                Me("setmode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property setzscan() As Boolean
            Get
                Return CType(Me("setzscan"),Boolean)
            End Get
            Set
                Me("setzscan") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property setskip() As Boolean
            Get
                Return CType(Me("setskip"),Boolean)
            End Get
            Set
                Me("setskip") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1000")>  _
        Public Property setfeed() As Double
            Get
                Return CType(Me("setfeed"),Double)
            End Get
            Set
                Me("setfeed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property setminpwr() As Integer
            Get
                Return CType(Me("setminpwr"),Integer)
            End Get
            Set
                Me("setminpwr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255")>  _
        Public Property setmaxpwr() As Integer
            Get
                Return CType(Me("setmaxpwr"),Integer)
            End Get
            Set
                Me("setmaxpwr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.2")>  _
        Public Property setres() As Double
            Get
                Return CType(Me("setres"),Double)
            End Get
            Set
                Me("setres") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.7")>  _
        Public Property setthres() As Single
            Get
                Return CType(Me("setthres"),Single)
            End Get
            Set
                Me("setthres") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property stepsize() As Integer
            Get
                Return CType(Me("stepsize"),Integer)
            End Get
            Set
                Me("stepsize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
        Public Property pulsetime() As Single
            Get
                Return CType(Me("pulsetime"),Single)
            End Get
            Set
                Me("pulsetime") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property port() As String
            Get
                Return CType(Me("port"),String)
            End Get
            Set
                Me("port") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("115200")>  _
        Public Property baud() As String
            Get
                Return CType(Me("baud"),String)
            End Get
            Set
                Me("baud") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("255")>  _
        Public Property laserpower() As Integer
            Get
                Return CType(Me("laserpower"),Integer)
            End Get
            Set
                Me("laserpower") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2000")>  _
        Public Property setfeed2() As Double
            Get
                Return CType(Me("setfeed2"),Double)
            End Get
            Set
                Me("setfeed2") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property centerorigin() As Boolean
            Get
                Return CType(Me("centerorigin"),Boolean)
            End Get
            Set
                Me("centerorigin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cncmode() As Boolean
            Get
                Return CType(Me("cncmode"),Boolean)
            End Get
            Set
                Me("cncmode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property sketchs() As Integer
            Get
                Return CType(Me("sketchs"),Integer)
            End Get
            Set
                Me("sketchs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("75")>  _
        Public Property sketchx() As Integer
            Get
                Return CType(Me("sketchx"),Integer)
            End Get
            Set
                Me("sketchx") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("50")>  _
        Public Property sketchy() As Integer
            Get
                Return CType(Me("sketchy"),Integer)
            End Get
            Set
                Me("sketchy") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property cooldown() As Integer
            Get
                Return CType(Me("cooldown"),Integer)
            End Get
            Set
                Me("cooldown") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property m30() As Boolean
            Get
                Return CType(Me("m30"),Boolean)
            End Get
            Set
                Me("m30") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property photomode() As Boolean
            Get
                Return CType(Me("photomode"),Boolean)
            End Get
            Set
                Me("photomode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property revdxfpaths() As Boolean
            Get
                Return CType(Me("revdxfpaths"),Boolean)
            End Get
            Set
                Me("revdxfpaths") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property revdxfseg() As Boolean
            Get
                Return CType(Me("revdxfseg"),Boolean)
            End Get
            Set
                Me("revdxfseg") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property overscan() As Boolean
            Get
                Return CType(Me("overscan"),Boolean)
            End Get
            Set
                Me("overscan") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property relocateorigin() As Boolean
            Get
                Return CType(Me("relocateorigin"),Boolean)
            End Get
            Set
                Me("relocateorigin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bidirectional() As Boolean
            Get
                Return CType(Me("bidirectional"),Boolean)
            End Get
            Set
                Me("bidirectional") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property sketchfilled() As Boolean
            Get
                Return CType(Me("sketchfilled"),Boolean)
            End Get
            Set
                Me("sketchfilled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property dxfoptimize() As Boolean
            Get
                Return CType(Me("dxfoptimize"),Boolean)
            End Get
            Set
                Me("dxfoptimize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property dxfoptrev() As Boolean
            Get
                Return CType(Me("dxfoptrev"),Boolean)
            End Get
            Set
                Me("dxfoptrev") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property dxfoptstart() As Boolean
            Get
                Return CType(Me("dxfoptstart"),Boolean)
            End Get
            Set
                Me("dxfoptstart") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property dxfoverrideunits() As Boolean
            Get
                Return CType(Me("dxfoverrideunits"),Boolean)
            End Get
            Set
                Me("dxfoverrideunits") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property velocitymode() As Boolean
            Get
                Return CType(Me("velocitymode"),Boolean)
            End Get
            Set
                Me("velocitymode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property dxfoverrideforced() As Boolean
            Get
                Return CType(Me("dxfoverrideforced"),Boolean)
            End Get
            Set
                Me("dxfoverrideforced") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property donglemode() As Boolean
            Get
                Return CType(Me("donglemode"),Boolean)
            End Get
            Set
                Me("donglemode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property convertpdfpath() As String
            Get
                Return CType(Me("convertpdfpath"),String)
            End Get
            Set
                Me("convertpdfpath") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property lcdebug() As Boolean
            Get
                Return CType(Me("lcdebug"),Boolean)
            End Get
            Set
                Me("lcdebug") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property lcautoconnect() As Boolean
            Get
                Return CType(Me("lcautoconnect"),Boolean)
            End Get
            Set
                Me("lcautoconnect") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property lcmachcoord() As Boolean
            Get
                Return CType(Me("lcmachcoord"),Boolean)
            End Get
            Set
                Me("lcmachcoord") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property lcmicrocontroller() As Integer
            Get
                Return CType(Me("lcmicrocontroller"),Integer)
            End Get
            Set
                Me("lcmicrocontroller") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property lcspdtr() As Boolean
            Get
                Return CType(Me("lcspdtr"),Boolean)
            End Get
            Set
                Me("lcspdtr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property lcresetwco() As Boolean
            Get
                Return CType(Me("lcresetwco"),Boolean)
            End Get
            Set
                Me("lcresetwco") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property lcfaststatus() As Boolean
            Get
                Return CType(Me("lcfaststatus"),Boolean)
            End Get
            Set
                Me("lcfaststatus") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property lcjograpid() As Boolean
            Get
                Return CType(Me("lcjograpid"),Boolean)
            End Get
            Set
                Me("lcjograpid") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property langoverride() As String
            Get
                Return CType(Me("langoverride"),String)
            End Get
            Set
                Me("langoverride") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property centerabs() As Boolean
            Get
                Return CType(Me("centerabs"),Boolean)
            End Get
            Set
                Me("centerabs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property gbrunits() As Boolean
            Get
                Return CType(Me("gbrunits"),Boolean)
            End Get
            Set
                Me("gbrunits") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property gbrzeros() As Integer
            Get
                Return CType(Me("gbrzeros"),Integer)
            End Get
            Set
                Me("gbrzeros") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property gbrskip() As Boolean
            Get
                Return CType(Me("gbrskip"),Boolean)
            End Get
            Set
                Me("gbrskip") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property gbrignoreap() As Boolean
            Get
                Return CType(Me("gbrignoreap"),Boolean)
            End Get
            Set
                Me("gbrignoreap") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property gbrdrill() As Boolean
            Get
                Return CType(Me("gbrdrill"),Boolean)
            End Get
            Set
                Me("gbrdrill") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property lrorigin() As Boolean
            Get
                Return CType(Me("lrorigin"),Boolean)
            End Get
            Set
                Me("lrorigin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property constantppr() As Boolean
            Get
                Return CType(Me("constantppr"),Boolean)
            End Get
            Set
                Me("constantppr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property ulorigin() As Boolean
            Get
                Return CType(Me("ulorigin"),Boolean)
            End Get
            Set
                Me("ulorigin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property urorigin() As Boolean
            Get
                Return CType(Me("urorigin"),Boolean)
            End Get
            Set
                Me("urorigin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property laserd12() As Boolean
            Get
                Return CType(Me("laserd12"),Boolean)
            End Get
            Set
                Me("laserd12") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property silentmode() As Boolean
            Get
                Return CType(Me("silentmode"),Boolean)
            End Get
            Set
                Me("silentmode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property dxfdeldupe() As Boolean
            Get
                Return CType(Me("dxfdeldupe"),Boolean)
            End Get
            Set
                Me("dxfdeldupe") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property dxfadvjoin() As Boolean
            Get
                Return CType(Me("dxfadvjoin"),Boolean)
            End Get
            Set
                Me("dxfadvjoin") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property dxfcolorfeed() As Boolean
            Get
                Return CType(Me("dxfcolorfeed"),Boolean)
            End Get
            Set
                Me("dxfcolorfeed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property laserbotmode() As Boolean
            Get
                Return CType(Me("laserbotmode"),Boolean)
            End Get
            Set
                Me("laserbotmode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property rapidblank() As Boolean
            Get
                Return CType(Me("rapidblank"),Boolean)
            End Get
            Set
                Me("rapidblank") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property vectorfeed() As Boolean
            Get
                Return CType(Me("vectorfeed"),Boolean)
            End Get
            Set
                Me("vectorfeed") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property vfxyswap() As Boolean
            Get
                Return CType(Me("vfxyswap"),Boolean)
            End Get
            Set
                Me("vfxyswap") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property vfrp() As Integer
            Get
                Return CType(Me("vfrp"),Integer)
            End Get
            Set
                Me("vfrp") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property vfrlaser() As Boolean
            Get
                Return CType(Me("vfrlaser"),Boolean)
            End Get
            Set
                Me("vfrlaser") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property adjpctabs() As Boolean
            Get
                Return CType(Me("adjpctabs"),Boolean)
            End Get
            Set
                Me("adjpctabs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property abspca() As Integer
            Get
                Return CType(Me("abspca"),Integer)
            End Get
            Set
                Me("abspca") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property etr() As Boolean
            Get
                Return CType(Me("etr"),Boolean)
            End Get
            Set
                Me("etr") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property dxfskipminpower() As Boolean
            Get
                Return CType(Me("dxfskipminpower"),Boolean)
            End Get
            Set
                Me("dxfskipminpower") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property skipsketcht() As Boolean
            Get
                Return CType(Me("skipsketcht"),Boolean)
            End Get
            Set
                Me("skipsketcht") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1000")>  _
        Public Property setfeed3() As Double
            Get
                Return CType(Me("setfeed3"),Double)
            End Get
            Set
                Me("setfeed3") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property dxfskipbulge() As Boolean
            Get
                Return CType(Me("dxfskipbulge"),Boolean)
            End Get
            Set
                Me("dxfskipbulge") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property antialias() As Boolean
            Get
                Return CType(Me("antialias"),Boolean)
            End Get
            Set
                Me("antialias") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property displayforcedon() As Boolean
            Get
                Return CType(Me("displayforcedon"),Boolean)
            End Get
            Set
                Me("displayforcedon") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property dxfusecolors() As Boolean
            Get
                Return CType(Me("dxfusecolors"),Boolean)
            End Get
            Set
                Me("dxfusecolors") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property pseudofilled() As Boolean
            Get
                Return CType(Me("pseudofilled"),Boolean)
            End Get
            Set
                Me("pseudofilled") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property hatchwide() As Boolean
            Get
                Return CType(Me("hatchwide"),Boolean)
            End Get
            Set
                Me("hatchwide") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property hatchnarrow() As Boolean
            Get
                Return CType(Me("hatchnarrow"),Boolean)
            End Get
            Set
                Me("hatchnarrow") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property hatchoutline() As Boolean
            Get
                Return CType(Me("hatchoutline"),Boolean)
            End Get
            Set
                Me("hatchoutline") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property hatchvert() As Boolean
            Get
                Return CType(Me("hatchvert"),Boolean)
            End Get
            Set
                Me("hatchvert") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property xhatch() As Boolean
            Get
                Return CType(Me("xhatch"),Boolean)
            End Get
            Set
                Me("xhatch") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property hatchdiag() As Boolean
            Get
                Return CType(Me("hatchdiag"),Boolean)
            End Get
            Set
                Me("hatchdiag") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property rotaryxy() As Integer
            Get
                Return CType(Me("rotaryxy"),Integer)
            End Get
            Set
                Me("rotaryxy") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property rotaryrev() As Boolean
            Get
                Return CType(Me("rotaryrev"),Boolean)
            End Get
            Set
                Me("rotaryrev") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3200")>  _
        Public Property rotarysteps() As Integer
            Get
                Return CType(Me("rotarysteps"),Integer)
            End Get
            Set
                Me("rotarysteps") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property rotarymode() As Boolean
            Get
                Return CType(Me("rotarymode"),Boolean)
            End Get
            Set
                Me("rotarymode") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("20")>  _
        Public Property rotarydia() As String
            Get
                Return CType(Me("rotarydia"),String)
            End Get
            Set
                Me("rotarydia") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("X")>  _
        Public Property rotaryorigsteps() As String
            Get
                Return CType(Me("rotaryorigsteps"),String)
            End Get
            Set
                Me("rotaryorigsteps") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("X")>  _
        Public Property rotaryorigaxis() As String
            Get
                Return CType(Me("rotaryorigaxis"),String)
            End Get
            Set
                Me("rotaryorigaxis") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property sketchcombinepaths() As Boolean
            Get
                Return CType(Me("sketchcombinepaths"),Boolean)
            End Get
            Set
                Me("sketchcombinepaths") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property hatchcustom() As Boolean
            Get
                Return CType(Me("hatchcustom"),Boolean)
            End Get
            Set
                Me("hatchcustom") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0.5")>  _
        Public Property hatchcustomvalue() As Single
            Get
                Return CType(Me("hatchcustomvalue"),Single)
            End Get
            Set
                Me("hatchcustomvalue") = value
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
        Friend ReadOnly Property Settings() As Global.ValleRio.My.MySettings
            Get
                Return Global.ValleRio.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
