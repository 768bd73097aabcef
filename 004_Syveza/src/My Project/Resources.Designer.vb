Option Strict On
Option Explicit On

Namespace My.Resources
    ''' <summary>
    ''' Strongly typed access to the images in Resources.resx (the Risika risk marks of Creditors).
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Syveza.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property Risika_grey() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Risika_grey", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Risika_green() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Risika_green", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Risika_yellow() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Risika_yellow", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Risika_red() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Risika_red", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
