Option Strict On
Option Explicit On

Namespace Licensing

    'Strongly typed access to Licensing/AppResources.resx (blank placeholder art).
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()> _
    Friend Module AppResources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Licensing.AppResources", GetType(AppResources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Icon() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Icon"), Global.System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property LogoApp() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LogoApp"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sazrp2() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sazrp2"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
