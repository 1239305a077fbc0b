Option Strict On
Option Explicit On


Namespace My.Resources
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '<summary>
        '  Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("SytaLio.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '<summary>
        '  Overrides the current thread's CurrentUICulture property for all
        '  resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property config_tool_icon_light_gray() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("config_tool_icon_light_gray", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FENLEREN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FENLEREN", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FENLEREN31() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("FENLEREN31", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property upd() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("upd", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property volume() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("volume", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property volume1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("volume1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property volume_mute1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("volume_mute1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _32567() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_32567", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _370565_200() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_370565_200", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        
    End Module
End Namespace
