Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("FenbeNix.DataMining.Resources", GetType(Resources).Assembly)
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
        Friend ReadOnly Property about16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("about16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property address_book232() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("address_book232", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property application_server_stop16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("application_server_stop16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property astrologer32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("astrologer32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property barcode16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("barcode16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property battery_red_1032() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("battery_red_1032", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bicycle32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("bicycle32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bolt32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("bolt32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property books_blue32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("books_blue32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property box_white_surprise32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("box_white_surprise32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property box32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("box32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property branch_edit32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("branch_edit32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property brush232() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("brush232", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property brush32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("brush32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property bulldozer32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("bulldozer32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property businessman_add32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("businessman_add32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property businessman_edit32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("businessman_edit32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property cabinet_open16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("cabinet_open16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calculator32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("calculator32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calendar_132() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("calendar_132", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calendar_3132() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("calendar_3132", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calendar_732() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("calendar_732", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calendar_preferences32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("calendar_preferences32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calendar_warning32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("calendar_warning32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property cashier32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("cashier32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property chart_bar32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("chart_bar32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property chart_column32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("chart_column32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property chart_gantt32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("chart_gantt32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property chart_line32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("chart_line32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property checkbox32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("checkbox32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property checks32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("checks32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property chest_into32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("chest_into32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property chest_out32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("chest_out32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property clipboard_next16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("clipboard_next16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property clipboard216() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("clipboard216", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property clipboard32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("clipboard32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property coin_gold32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("coin_gold32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property component_blue16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("component_blue16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property components32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("components32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property control_panel32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("control_panel32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property correction_fluid32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("correction_fluid32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property data_error16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("data_error16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property data_into16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("data_into16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property data_into32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("data_into32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property data_next16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("data_next16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property data_replace32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("data_replace32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property data_yellow16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("data_yellow16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property date_time_preferences32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("date_time_preferences32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property document_chart16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("document_chart16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property document_check32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("document_check32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property document_dirty32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("document_dirty32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property document_lock32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("document_lock32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property document_new32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("document_new32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property document16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("document16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property document32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("document32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property documents16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("documents16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property documents32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("documents32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eye_scan32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("eye_scan32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property eye32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("eye32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property face_scan16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("face_scan16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property factory16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("factory16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property find_next32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("find_next32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property firewall32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("firewall32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_eu32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("flag_eu32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property folder_lock16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("folder_lock16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property folder2_blue16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("folder2_blue16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property forklift32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("forklift32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property form_green32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("form_green32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fortress32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("fortress32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property fuel_dispenser32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("fuel_dispenser32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property funnel_new16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("funnel_new16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property funnel32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("funnel32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property gps32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("gps32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property handshake32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("handshake32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property hardhat32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("hardhat32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property help_earth32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("help_earth32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property help16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("help16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property history232() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("history232", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property houses32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("houses32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property import16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("import16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property import32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("import32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property index_down32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("index_down32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property index_edit32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("index_edit32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property index_preferences32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("index_preferences32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property index_view32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("index_view32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property index16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("index16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property index216() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("index216", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property index232() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("index232", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property invoice32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("invoice32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property link32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("link32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property lock_open32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("lock_open32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property lock32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("lock32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property logic_not32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("logic_not32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property magic_wand232() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("magic_wand232", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property magic_wand32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("magic_wand32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property money_envelope32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("money_envelope32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nav_refresh_blue32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("nav_refresh_blue32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nut_and_bolt16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("nut_and_bolt16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nut_and_bolt32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("nut_and_bolt32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property oldtimer32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("oldtimer32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property package16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("package16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property package32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("package32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property palm_tree32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("palm_tree32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property paperclip_add32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("paperclip_add32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property paperclip_edit32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("paperclip_edit32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pda2_out32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("pda2_out32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property piggy_bank32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("piggy_bank32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property platform_truck_empty32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("platform_truck_empty32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property platform_truck32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("platform_truck32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property product_blue32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("product_blue32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property purchase_order32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("purchase_order32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pylon16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("pylon16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pylon32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("pylon32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property recycle32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("recycle32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property remotecontrol_preferences32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("remotecontrol_preferences32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property replace232() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("replace232", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property scales32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("scales32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property server_into32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("server_into32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property server_mail_upload32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("server_mail_upload32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property shelf_empty32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("shelf_empty32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property shelf32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("shelf32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property shopping_bag32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("shopping_bag32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property signpost32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("signpost32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sms32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("sms32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property sports_car32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("sports_car32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property spy32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("spy32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property stopwatch32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("stopwatch32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property symbol_pound16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("symbol_pound16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property symbol_sum32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("symbol_sum32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property table_row_add32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("table_row_add32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tables_edit16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("tables_edit16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tag32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("tag32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property text_sum32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("text_sum32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property text_tree32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("text_tree32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property toolbox32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("toolbox32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property trafficlight_yellow32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("trafficlight_yellow32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property truck_green32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("truck_green32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property truck_red32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("truck_red32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property tweezers32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("tweezers32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property user_delete32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("user_delete32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property user_headset16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("user_headset16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property user216() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("user216", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property users32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("users32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property users332() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("users332", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property users4_add32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("users4_add32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property web32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("web32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property window_key16() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("window_key16", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property wooden_pallet32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("wooden_pallet32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property wrench32() As System.Drawing.Bitmap
            Get
                Dim obj As System.Drawing.Bitmap = CType(ResourceManager.GetObject("wrench32", resourceCulture),System.Drawing.Bitmap)
                Return obj
            End Get
        End Property
    End Module
End Namespace
