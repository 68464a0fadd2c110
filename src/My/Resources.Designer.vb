Option Strict On
Option Explicit On

Namespace My.Resources

    'The images of the controller window's buttons, from My\Resources.resx.
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ValleRio.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property emo3() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("emo3", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property emo3p() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("emo3p", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property home() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("home", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property homer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("homer", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
