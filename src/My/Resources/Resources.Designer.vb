Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("FirewallFortify.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property _48x48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("48x48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _48x48_un() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("48x48_un", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property _protected() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_protected", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Add", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Allow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Allow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property appicon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("appicon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Backgrund() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Backgrund", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BADKEY() As String
            Get
                Return ResourceManager.GetString("BADKEY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Block() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Block", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property button_cancel() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("button_cancel", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property button_ok() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("button_ok", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property cap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cap", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CHECKOUT_URL() As String
            Get
                Return ResourceManager.GetString("CHECKOUT_URL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property configuration() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("configuration", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FULL_KEY() As String
            Get
                Return ResourceManager.GetString("FULL_KEY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property INPUT_KEY() As String
            Get
                Return ResourceManager.GetString("INPUT_KEY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRODUCT_ID() As String
            Get
                Return ResourceManager.GetString("PRODUCT_ID", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PRODUCT_YEAR() As String
            Get
                Return ResourceManager.GetString("PRODUCT_YEAR", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Remove() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Remove", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property secured() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("secured", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property Settings() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Settings", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SUSPENDED() As String
            Get
                Return ResourceManager.GetString("SUSPENDED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TRAIL_CONTINUE() As String
            Get
                Return ResourceManager.GetString("TRAIL_CONTINUE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property tray_default() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("tray_default", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property tray_lock() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("tray_lock", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property tray_monitoring() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("tray_monitoring", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property TRIAL_END() As String
            Get
                Return ResourceManager.GetString("TRIAL_END", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TRIAL_READY() As String
            Get
                Return ResourceManager.GetString("TRIAL_READY", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
