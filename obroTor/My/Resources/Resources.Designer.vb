Option Strict On
Option Explicit On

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
        
        Private resourceDict As New Generic.Dictionary(Of String, Object)
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("obroTor.Resources", GetType(Resources).Assembly)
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
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property about_welmero() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("about_welmero") Then
                    resourceDict.Add("about_welmero", ResourceManager.GetObject("about_welmero", resourceCulture))
                End If
                Return CType(resourceDict("about_welmero"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btn_3_cancel() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("btn_3_cancel") Then
                    resourceDict.Add("btn_3_cancel", ResourceManager.GetObject("btn_3_cancel", resourceCulture))
                End If
                Return CType(resourceDict("btn_3_cancel"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btn_4_refresh() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("btn_4_refresh") Then
                    resourceDict.Add("btn_4_refresh", ResourceManager.GetObject("btn_4_refresh", resourceCulture))
                End If
                Return CType(resourceDict("btn_4_refresh"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btn_close() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("btn_close") Then
                    resourceDict.Add("btn_close", ResourceManager.GetObject("btn_close", resourceCulture))
                End If
                Return CType(resourceDict("btn_close"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btn_file_arrow() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("btn_file_arrow") Then
                    resourceDict.Add("btn_file_arrow", ResourceManager.GetObject("btn_file_arrow", resourceCulture))
                End If
                Return CType(resourceDict("btn_file_arrow"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btn_file_copy() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("btn_file_copy") Then
                    resourceDict.Add("btn_file_copy", ResourceManager.GetObject("btn_file_copy", resourceCulture))
                End If
                Return CType(resourceDict("btn_file_copy"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btn_menu() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("btn_menu") Then
                    resourceDict.Add("btn_menu", ResourceManager.GetObject("btn_menu", resourceCulture))
                End If
                Return CType(resourceDict("btn_menu"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btn_min() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("btn_min") Then
                    resourceDict.Add("btn_min", ResourceManager.GetObject("btn_min", resourceCulture))
                End If
                Return CType(resourceDict("btn_min"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btn_searchout() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("btn_searchout") Then
                    resourceDict.Add("btn_searchout", ResourceManager.GetObject("btn_searchout", resourceCulture))
                End If
                Return CType(resourceDict("btn_searchout"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btn_set() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("btn_set") Then
                    resourceDict.Add("btn_set", ResourceManager.GetObject("btn_set", resourceCulture))
                End If
                Return CType(resourceDict("btn_set"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property button_add() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("button_add") Then
                    resourceDict.Add("button_add", ResourceManager.GetObject("button_add", resourceCulture))
                End If
                Return CType(resourceDict("button_add"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property button_addtask() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("button_addtask") Then
                    resourceDict.Add("button_addtask", ResourceManager.GetObject("button_addtask", resourceCulture))
                End If
                Return CType(resourceDict("button_addtask"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property button_addtask_icon() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("button_addtask_icon") Then
                    resourceDict.Add("button_addtask_icon", ResourceManager.GetObject("button_addtask_icon", resourceCulture))
                End If
                Return CType(resourceDict("button_addtask_icon"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property button_default() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("button_default") Then
                    resourceDict.Add("button_default", ResourceManager.GetObject("button_default", resourceCulture))
                End If
                Return CType(resourceDict("button_default"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property button_device() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("button_device") Then
                    resourceDict.Add("button_device", ResourceManager.GetObject("button_device", resourceCulture))
                End If
                Return CType(resourceDict("button_device"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property button_install() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("button_install") Then
                    resourceDict.Add("button_install", ResourceManager.GetObject("button_install", resourceCulture))
                End If
                Return CType(resourceDict("button_install"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property cell_delete() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("cell_delete") Then
                    resourceDict.Add("cell_delete", ResourceManager.GetObject("cell_delete", resourceCulture))
                End If
                Return CType(resourceDict("cell_delete"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property cell_pause() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("cell_pause") Then
                    resourceDict.Add("cell_pause", ResourceManager.GetObject("cell_pause", resourceCulture))
                End If
                Return CType(resourceDict("cell_pause"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property cell_start() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("cell_start") Then
                    resourceDict.Add("cell_start", ResourceManager.GetObject("cell_start", resourceCulture))
                End If
                Return CType(resourceDict("cell_start"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Complete() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("Complete") Then
                    resourceDict.Add("Complete", ResourceManager.GetObject("Complete", resourceCulture))
                End If
                Return CType(resourceDict("Complete"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property contact_btn_down() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("contact_btn_down") Then
                    resourceDict.Add("contact_btn_down", ResourceManager.GetObject("contact_btn_down", resourceCulture))
                End If
                Return CType(resourceDict("contact_btn_down"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property contact_btn_hover() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("contact_btn_hover") Then
                    resourceDict.Add("contact_btn_hover", ResourceManager.GetObject("contact_btn_hover", resourceCulture))
                End If
                Return CType(resourceDict("contact_btn_hover"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Download() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("Download") Then
                    resourceDict.Add("Download", ResourceManager.GetObject("Download", resourceCulture))
                End If
                Return CType(resourceDict("Download"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.IO.MemoryStream.
        '''</summary>
        Friend ReadOnly Property download_complete() As System.IO.MemoryStream
            Get
                If Not resourceDict.ContainsKey("download_complete") Then
                    resourceDict.Add("download_complete", ResourceManager.GetObject("download_complete", resourceCulture))
                End If
                Return CType(resourceDict("download_complete"),System.IO.MemoryStream)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Fail() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("Fail") Then
                    resourceDict.Add("Fail", ResourceManager.GetObject("Fail", resourceCulture))
                End If
                Return CType(resourceDict("Fail"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_4_delete() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_4_delete") Then
                    resourceDict.Add("file_4_delete", ResourceManager.GetObject("file_4_delete", resourceCulture))
                End If
                Return CType(resourceDict("file_4_delete"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_4_download() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_4_download") Then
                    resourceDict.Add("file_4_download", ResourceManager.GetObject("file_4_download", resourceCulture))
                End If
                Return CType(resourceDict("file_4_download"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_4_newfolder() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_4_newfolder") Then
                    resourceDict.Add("file_4_newfolder", ResourceManager.GetObject("file_4_newfolder", resourceCulture))
                End If
                Return CType(resourceDict("file_4_newfolder"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_4_upload() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_4_upload") Then
                    resourceDict.Add("file_4_upload", ResourceManager.GetObject("file_4_upload", resourceCulture))
                End If
                Return CType(resourceDict("file_4_upload"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_app_large() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_app_large") Then
                    resourceDict.Add("file_app_large", ResourceManager.GetObject("file_app_large", resourceCulture))
                End If
                Return CType(resourceDict("file_app_large"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_btn_4_back() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_btn_4_back") Then
                    resourceDict.Add("file_btn_4_back", ResourceManager.GetObject("file_btn_4_back", resourceCulture))
                End If
                Return CType(resourceDict("file_btn_4_back"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_device() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_device") Then
                    resourceDict.Add("file_device", ResourceManager.GetObject("file_device", resourceCulture))
                End If
                Return CType(resourceDict("file_device"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_excel_16() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_excel_16") Then
                    resourceDict.Add("file_excel_16", ResourceManager.GetObject("file_excel_16", resourceCulture))
                End If
                Return CType(resourceDict("file_excel_16"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_file_small() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_file_small") Then
                    resourceDict.Add("file_file_small", ResourceManager.GetObject("file_file_small", resourceCulture))
                End If
                Return CType(resourceDict("file_file_small"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_fileshortcut_small() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_fileshortcut_small") Then
                    resourceDict.Add("file_fileshortcut_small", ResourceManager.GetObject("file_fileshortcut_small", resourceCulture))
                End If
                Return CType(resourceDict("file_fileshortcut_small"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_folder_large() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_folder_large") Then
                    resourceDict.Add("file_folder_large", ResourceManager.GetObject("file_folder_large", resourceCulture))
                End If
                Return CType(resourceDict("file_folder_large"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_folder_small() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_folder_small") Then
                    resourceDict.Add("file_folder_small", ResourceManager.GetObject("file_folder_small", resourceCulture))
                End If
                Return CType(resourceDict("file_folder_small"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_foldershortcut_small() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_foldershortcut_small") Then
                    resourceDict.Add("file_foldershortcut_small", ResourceManager.GetObject("file_foldershortcut_small", resourceCulture))
                End If
                Return CType(resourceDict("file_foldershortcut_small"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_icon_no_app() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_icon_no_app") Then
                    resourceDict.Add("file_icon_no_app", ResourceManager.GetObject("file_icon_no_app", resourceCulture))
                End If
                Return CType(resourceDict("file_icon_no_app"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_icon_searchnext() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_icon_searchnext") Then
                    resourceDict.Add("file_icon_searchnext", ResourceManager.GetObject("file_icon_searchnext", resourceCulture))
                End If
                Return CType(resourceDict("file_icon_searchnext"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_icon_searchprevious() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_icon_searchprevious") Then
                    resourceDict.Add("file_icon_searchprevious", ResourceManager.GetObject("file_icon_searchprevious", resourceCulture))
                End If
                Return CType(resourceDict("file_icon_searchprevious"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_ipa_large() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_ipa_large") Then
                    resourceDict.Add("file_ipa_large", ResourceManager.GetObject("file_ipa_large", resourceCulture))
                End If
                Return CType(resourceDict("file_ipa_large"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_noconnect() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_noconnect") Then
                    resourceDict.Add("file_noconnect", ResourceManager.GetObject("file_noconnect", resourceCulture))
                End If
                Return CType(resourceDict("file_noconnect"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_pdf_16() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_pdf_16") Then
                    resourceDict.Add("file_pdf_16", ResourceManager.GetObject("file_pdf_16", resourceCulture))
                End If
                Return CType(resourceDict("file_pdf_16"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_pic_small() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_pic_small") Then
                    resourceDict.Add("file_pic_small", ResourceManager.GetObject("file_pic_small", resourceCulture))
                End If
                Return CType(resourceDict("file_pic_small"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_plist_small() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_plist_small") Then
                    resourceDict.Add("file_plist_small", ResourceManager.GetObject("file_plist_small", resourceCulture))
                End If
                Return CType(resourceDict("file_plist_small"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_ppt_16() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_ppt_16") Then
                    resourceDict.Add("file_ppt_16", ResourceManager.GetObject("file_ppt_16", resourceCulture))
                End If
                Return CType(resourceDict("file_ppt_16"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_progress_background() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_progress_background") Then
                    resourceDict.Add("file_progress_background", ResourceManager.GetObject("file_progress_background", resourceCulture))
                End If
                Return CType(resourceDict("file_progress_background"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_progress_value() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_progress_value") Then
                    resourceDict.Add("file_progress_value", ResourceManager.GetObject("file_progress_value", resourceCulture))
                End If
                Return CType(resourceDict("file_progress_value"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_txt_16() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_txt_16") Then
                    resourceDict.Add("file_txt_16", ResourceManager.GetObject("file_txt_16", resourceCulture))
                End If
                Return CType(resourceDict("file_txt_16"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_video_16() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_video_16") Then
                    resourceDict.Add("file_video_16", ResourceManager.GetObject("file_video_16", resourceCulture))
                End If
                Return CType(resourceDict("file_video_16"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property file_word_16() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("file_word_16") Then
                    resourceDict.Add("file_word_16", ResourceManager.GetObject("file_word_16", resourceCulture))
                End If
                Return CType(resourceDict("file_word_16"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property form_bg() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("form_bg") Then
                    resourceDict.Add("form_bg", ResourceManager.GetObject("form_bg", resourceCulture))
                End If
                Return CType(resourceDict("form_bg"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property form_notify_bg() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("form_notify_bg") Then
                    resourceDict.Add("form_notify_bg", ResourceManager.GetObject("form_notify_bg", resourceCulture))
                End If
                Return CType(resourceDict("form_notify_bg"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property form_other_bg() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("form_other_bg") Then
                    resourceDict.Add("form_other_bg", ResourceManager.GetObject("form_other_bg", resourceCulture))
                End If
                Return CType(resourceDict("form_other_bg"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property frm_bg_state() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("frm_bg_state") Then
                    resourceDict.Add("frm_bg_state", ResourceManager.GetObject("frm_bg_state", resourceCulture))
                End If
                Return CType(resourceDict("frm_bg_state"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property help() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("help") Then
                    resourceDict.Add("help", ResourceManager.GetObject("help", resourceCulture))
                End If
                Return CType(resourceDict("help"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property icon_searchout() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("icon_searchout") Then
                    resourceDict.Add("icon_searchout", ResourceManager.GetObject("icon_searchout", resourceCulture))
                End If
                Return CType(resourceDict("icon_searchout"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property info() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("info") Then
                    resourceDict.Add("info", ResourceManager.GetObject("info", resourceCulture))
                End If
                Return CType(resourceDict("info"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property install_loading() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("install_loading") Then
                    resourceDict.Add("install_loading", ResourceManager.GetObject("install_loading", resourceCulture))
                End If
                Return CType(resourceDict("install_loading"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iPad_New() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("iPad_New") Then
                    resourceDict.Add("iPad_New", ResourceManager.GetObject("iPad_New", resourceCulture))
                End If
                Return CType(resourceDict("iPad_New"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property iPhone_New() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("iPhone_New") Then
                    resourceDict.Add("iPhone_New", ResourceManager.GetObject("iPhone_New", resourceCulture))
                End If
                Return CType(resourceDict("iPhone_New"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property itunes() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("itunes") Then
                    resourceDict.Add("itunes", ResourceManager.GetObject("itunes", resourceCulture))
                End If
                Return CType(resourceDict("itunes"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property loading() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("loading") Then
                    resourceDict.Add("loading", ResourceManager.GetObject("loading", resourceCulture))
                End If
                Return CType(resourceDict("loading"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property logo_aperture() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("logo_aperture") Then
                    resourceDict.Add("logo_aperture", ResourceManager.GetObject("logo_aperture", resourceCulture))
                End If
                Return CType(resourceDict("logo_aperture"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property notify_close() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("notify_close") Then
                    resourceDict.Add("notify_close", ResourceManager.GetObject("notify_close", resourceCulture))
                End If
                Return CType(resourceDict("notify_close"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property notifyicon() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("notifyicon") Then
                    resourceDict.Add("notifyicon", ResourceManager.GetObject("notifyicon", resourceCulture))
                End If
                Return CType(resourceDict("notifyicon"),System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pause() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("Pause") Then
                    resourceDict.Add("Pause", ResourceManager.GetObject("Pause", resourceCulture))
                End If
                Return CType(resourceDict("Pause"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property player_progress_bg() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("player_progress_bg") Then
                    resourceDict.Add("player_progress_bg", ResourceManager.GetObject("player_progress_bg", resourceCulture))
                End If
                Return CType(resourceDict("player_progress_bg"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property player_progress_dot() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("player_progress_dot") Then
                    resourceDict.Add("player_progress_dot", ResourceManager.GetObject("player_progress_dot", resourceCulture))
                End If
                Return CType(resourceDict("player_progress_dot"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property player_progress_play() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("player_progress_play") Then
                    resourceDict.Add("player_progress_play", ResourceManager.GetObject("player_progress_play", resourceCulture))
                End If
                Return CType(resourceDict("player_progress_play"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pnl_bg_navigation() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("pnl_bg_navigation") Then
                    resourceDict.Add("pnl_bg_navigation", ResourceManager.GetObject("pnl_bg_navigation", resourceCulture))
                End If
                Return CType(resourceDict("pnl_bg_navigation"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pnl_bg_status() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("pnl_bg_status") Then
                    resourceDict.Add("pnl_bg_status", ResourceManager.GetObject("pnl_bg_status", resourceCulture))
                End If
                Return CType(resourceDict("pnl_bg_status"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pnl_loading() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("pnl_loading") Then
                    resourceDict.Add("pnl_loading", ResourceManager.GetObject("pnl_loading", resourceCulture))
                End If
                Return CType(resourceDict("pnl_loading"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property progress_background() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("progress_background") Then
                    resourceDict.Add("progress_background", ResourceManager.GetObject("progress_background", resourceCulture))
                End If
                Return CType(resourceDict("progress_background"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property progress_value() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("progress_value") Then
                    resourceDict.Add("progress_value", ResourceManager.GetObject("progress_value", resourceCulture))
                End If
                Return CType(resourceDict("progress_value"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property radiobutton_false() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("radiobutton_false") Then
                    resourceDict.Add("radiobutton_false", ResourceManager.GetObject("radiobutton_false", resourceCulture))
                End If
                Return CType(resourceDict("radiobutton_false"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property radiobutton_true() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("radiobutton_true") Then
                    resourceDict.Add("radiobutton_true", ResourceManager.GetObject("radiobutton_true", resourceCulture))
                End If
                Return CType(resourceDict("radiobutton_true"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property software() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("software") Then
                    resourceDict.Add("software", ResourceManager.GetObject("software", resourceCulture))
                End If
                Return CType(resourceDict("software"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property software_default() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("software_default") Then
                    resourceDict.Add("software_default", ResourceManager.GetObject("software_default", resourceCulture))
                End If
                Return CType(resourceDict("software_default"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property split() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("split") Then
                    resourceDict.Add("split", ResourceManager.GetObject("split", resourceCulture))
                End If
                Return CType(resourceDict("split"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property split_horizon() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("split_horizon") Then
                    resourceDict.Add("split_horizon", ResourceManager.GetObject("split_horizon", resourceCulture))
                End If
                Return CType(resourceDict("split_horizon"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tab_current() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("tab_current") Then
                    resourceDict.Add("tab_current", ResourceManager.GetObject("tab_current", resourceCulture))
                End If
                Return CType(resourceDict("tab_current"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tab_current_white() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("tab_current_white") Then
                    resourceDict.Add("tab_current_white", ResourceManager.GetObject("tab_current_white", resourceCulture))
                End If
                Return CType(resourceDict("tab_current_white"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tab_hover() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("tab_hover") Then
                    resourceDict.Add("tab_hover", ResourceManager.GetObject("tab_hover", resourceCulture))
                End If
                Return CType(resourceDict("tab_hover"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property textbox() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("textbox") Then
                    resourceDict.Add("textbox", ResourceManager.GetObject("textbox", resourceCulture))
                End If
                Return CType(resourceDict("textbox"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tip() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("tip") Then
                    resourceDict.Add("tip", ResourceManager.GetObject("tip", resourceCulture))
                End If
                Return CType(resourceDict("tip"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property welmero() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("welmero") Then
                    resourceDict.Add("welmero", ResourceManager.GetObject("welmero", resourceCulture))
                End If
                Return CType(resourceDict("welmero"),System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property welmero_check1() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("welmero_check1") Then
                    resourceDict.Add("welmero_check1", ResourceManager.GetObject("welmero_check1", resourceCulture))
                End If
                Return CType(resourceDict("welmero_check1"),System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property welmero_check2() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("welmero_check2") Then
                    resourceDict.Add("welmero_check2", ResourceManager.GetObject("welmero_check2", resourceCulture))
                End If
                Return CType(resourceDict("welmero_check2"),System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property welmero_check3() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("welmero_check3") Then
                    resourceDict.Add("welmero_check3", ResourceManager.GetObject("welmero_check3", resourceCulture))
                End If
                Return CType(resourceDict("welmero_check3"),System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property welmero_check4() As System.Drawing.Icon
            Get
                If Not resourceDict.ContainsKey("welmero_check4") Then
                    resourceDict.Add("welmero_check4", ResourceManager.GetObject("welmero_check4", resourceCulture))
                End If
                Return CType(resourceDict("welmero_check4"),System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property upgradeIcon() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("upgradeIcon") Then
                    resourceDict.Add("upgradeIcon", ResourceManager.GetObject("upgradeIcon", resourceCulture))
                End If
                Return CType(resourceDict("upgradeIcon"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Waiting() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("Waiting") Then
                    resourceDict.Add("Waiting", ResourceManager.GetObject("Waiting", resourceCulture))
                End If
                Return CType(resourceDict("Waiting"),System.Drawing.Bitmap)
            End Get
        End Property
       
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property logo() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("logo") Then
                    resourceDict.Add("logo", ResourceManager.GetObject("logo", resourceCulture))
                End If
                Return CType(resourceDict("logo"),System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property logo_hover() As System.Drawing.Bitmap
            Get
                If Not resourceDict.ContainsKey("logo_hover") Then
                    resourceDict.Add("logo_hover", ResourceManager.GetObject("logo_hover", resourceCulture))
                End If
                Return CType(resourceDict("logo_hover"),System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
