Option Strict On
Option Explicit On

Namespace My.Resources
    ''' <summary>
    ''' Strongly typed access to the images in Resources.resx (blank placeholders for the toolbar and
    ''' list images the screens of this part load).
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
                    resourceMan = New Global.System.Resources.ResourceManager("Syveza.BFOnline.Controls.Resources", GetType(Resources).Assembly)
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

        Friend ReadOnly Property AddTableHS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AddTableHS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CalendarVCAL2() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CalendarVCAL2", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DataContainer_MoveFirst() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DataContainer_MoveFirst", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DataContainer_MoveLast() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DataContainer_MoveLast", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DataContainer_MoveNextHS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DataContainer_MoveNextHS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DataContainer_MovePreviousHS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DataContainer_MovePreviousHS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DeleteHS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DeleteHS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property DocumentHS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("DocumentHS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EditTableHS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("EditTableHS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Edit_RedoHS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Edit_RedoHS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Filter2HS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Filter2HS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GoToNextMessage() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("GoToNextMessage", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GoToNextMessage1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("GoToNextMessage1", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GoToPreviousMessage() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("GoToPreviousMessage", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NavBack() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NavBack", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NavForward() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NavForward", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PrintHS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PrintHS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ProtectFormHS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ProtectFormHS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RelationshipsHS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RelationshipsHS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RepeatHS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RepeatHS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ResizeHS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ResizeHS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Risika_green() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Risika_green", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Risika_grey() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Risika_grey", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Risika_red() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Risika_red", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Risika_yellow() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Risika_yellow", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property TableHS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("TableHS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property attachment_no() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("attachment_no", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property batchFlow4h() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("batchFlow4h", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property down() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("down", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property excel16x16() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("excel16x16", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mail() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mail", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nav_right_blue() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nav_right_blue", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nf_n_logo1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nf_n_logo1", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property saveHS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("saveHS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property user1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("user1", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
