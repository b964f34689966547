Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  一个强类型的资源类，用于查找本地化的字符串等。
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Private resourceDict As Dictionary(Of String, Object)
        
        Sub New()
            resourceDict = New Dictionary(Of String, Object)
        End Sub
        
        '''<summary>
        '''  返回此类使用的缓存的 ResourceManager 实例。
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Welmero.FuncHelper.Resources46", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  使用此强类型资源类，为所有资源查找
        '''  重写当前线程的 CurrentUICulture 属性。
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
        
        '''<summary>
        '''  查找 System.String 类型的本地化字符串。
        '''</summary>
        Friend ReadOnly Property dbankdecrypt() As String
            Get
                If Not (resourceDict.ContainsKey("dbankdecrypt")) Then
                    resourceDict.Add("dbankdecrypt", ResourceManager.GetObject("dbankdecrypt", resourceCulture))
                End If
                Return CType(resourceDict("dbankdecrypt"),String)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend ReadOnly Property h_btn_3_close() As System.Drawing.Bitmap
            Get
                If Not (resourceDict.ContainsKey("h_btn_3_close")) Then
                    resourceDict.Add("h_btn_3_close", ResourceManager.GetObject("h_btn_3_close", resourceCulture))
                End If
                Return CType(resourceDict("h_btn_3_close"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend ReadOnly Property h_btn_4_blue() As System.Drawing.Bitmap
            Get
                If Not (resourceDict.ContainsKey("h_btn_4_blue")) Then
                    resourceDict.Add("h_btn_4_blue", ResourceManager.GetObject("h_btn_4_blue", resourceCulture))
                End If
                Return CType(resourceDict("h_btn_4_blue"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend ReadOnly Property h_btn_4_white() As System.Drawing.Bitmap
            Get
                If Not (resourceDict.ContainsKey("h_btn_4_white")) Then
                    resourceDict.Add("h_btn_4_white", ResourceManager.GetObject("h_btn_4_white", resourceCulture))
                End If
                Return CType(resourceDict("h_btn_4_white"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend ReadOnly Property h_form_bg_sub() As System.Drawing.Bitmap
            Get
                If Not (resourceDict.ContainsKey("h_form_bg_sub")) Then
                    resourceDict.Add("h_form_bg_sub", ResourceManager.GetObject("h_form_bg_sub", resourceCulture))
                End If
                Return CType(resourceDict("h_form_bg_sub"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend ReadOnly Property h_gif_searching() As System.Drawing.Bitmap
            Get
                If Not (resourceDict.ContainsKey("h_gif_searching")) Then
                    resourceDict.Add("h_gif_searching", ResourceManager.GetObject("h_gif_searching", resourceCulture))
                End If
                Return CType(resourceDict("h_gif_searching"),System.Drawing.Bitmap)
            End Get
        End Property        
        '''<summary>
        '''  查找 System.Drawing.Bitmap 类型的本地化资源。
        '''</summary>
        Friend ReadOnly Property btn_site_4() As System.Drawing.Bitmap
            Get
                If Not (resourceDict.ContainsKey("btn_site_4")) Then
                    resourceDict.Add("btn_site_4", ResourceManager.GetObject("btn_site_4", resourceCulture))
                End If
                Return CType(resourceDict("btn_site_4"),System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
