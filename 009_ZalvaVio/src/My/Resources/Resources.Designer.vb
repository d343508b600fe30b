Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ZalvaVio.Resources", GetType(Resources).Assembly)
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
        
        Friend ReadOnly Property ACCEPT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ACCEPT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ACCEPT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ACCEPT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ADD_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ADD_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ADD_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ADD_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ALICEN_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ALICEN_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ALICEN_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ALICEN_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ALILFT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ALILFT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ALILFT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ALILFT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ALIRGT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ALIRGT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ALIRGT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ALIRGT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property APPLY_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("APPLY_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property APPLY_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("APPLY_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ARROWLT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ARROWLT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ARROWLT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ARROWLT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ARROWRT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ARROWRT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ARROWRT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ARROWRT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ATTACH_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ATTACH_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ATTACH_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ATTACH_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AUDIOF_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AUDIOF_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property AUDIOF_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AUDIOF_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BACKUP_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BACKUP_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BACKUP_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BACKUP_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BLOCK_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BLOCK_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BLOCK_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BLOCK_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BULLETS_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BULLETS_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property BULLETS_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BULLETS_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CAD_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CAD_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CAD_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CAD_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CANCEL_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CANCEL_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CANCEL_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CANCEL_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CHART_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CHART_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CHART_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CHART_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CHECK_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CHECK_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CHECK_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CHECK_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CHECK0_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CHECK0_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CHECK0_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CHECK0_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CHECK1_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CHECK1_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CHECK1_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CHECK1_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CHECK2_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CHECK2_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CHECK2_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CHECK2_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CHECK3_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CHECK3_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CHECK3_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CHECK3_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CIRCLE_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CIRCLE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CIRCLE_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CIRCLE_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CLEAN_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CLEAN_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CLEAN_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CLEAN_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COG_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COG_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COG_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COG_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COLADD_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COLADD_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COLADD_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COLADD_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COLDEL_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COLDEL_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COLDEL_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COLDEL_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COLINS_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COLINS_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COLINS_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COLINS_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COLOR_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COLOR_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COLOR_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COLOR_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COLUMNS_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COLUMNS_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COLUMNS_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COLUMNS_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COPY_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COPY_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COPY_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COPY_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CUT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CUT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CUT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CUT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DECIMAL_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DECIMAL_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DECIMAL_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DECIMAL_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DELETE_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DELETE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DELETE_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DELETE_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DOWNLOAD_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DOWNLOAD_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DOWNLOAD_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DOWNLOAD_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DRAWORD_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DRAWORD_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property DRAWORD_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("DRAWORD_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ETCETERA_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ETCETERA_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ETCETERA_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ETCETERA_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property EXCEL_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EXCEL_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property EXCEL_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EXCEL_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property EXPORT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EXPORT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property EXPORT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EXPORT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property EXTCEN_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EXTCEN_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property EXTCEN_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EXTCEN_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property EXTENTS_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EXTENTS_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property EXTENTS_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("EXTENTS_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FILEEXP_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FILEEXP_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FILEEXP_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FILEEXP_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FILEIMP_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FILEIMP_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FILEIMP_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FILEIMP_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FIND_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FIND_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FIND_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FIND_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FIRST_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FIRST_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FIRST_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FIRST_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FNTBLD_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FNTBLD_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FNTBLD_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FNTBLD_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FNTITA_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FNTITA_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FNTITA_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FNTITA_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FNTUND_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FNTUND_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FNTUND_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FNTUND_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FOLDADD_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FOLDADD_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FOLDADD_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FOLDADD_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FONT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FONT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FONT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FONT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FORM_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FORM_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FORM_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FORM_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FRZFAL_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FRZFAL_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FRZFAL_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FRZFAL_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FRZTRU_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FRZTRU_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FRZTRU_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("FRZTRU_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property GLOBE_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GLOBE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property GLOBE_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GLOBE_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property GRID_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GRID_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property GRID_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GRID_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property HELP_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HELP_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property HELP_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HELP_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property HILITE_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HILITE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property HILITE_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HILITE_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property IMAGE_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMAGE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property IMAGE_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMAGE_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property IMPORT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMPORT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property IMPORT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IMPORT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property INDENT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("INDENT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property INDENT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("INDENT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property INFO_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("INFO_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property INFO_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("INFO_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property INSTEXT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("INSTEXT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property INSTEXT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("INSTEXT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property KMLFILE_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("KMLFILE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property KMLFILE_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("KMLFILE_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LAST_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LAST_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LAST_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LAST_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LAYFLT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LAYFLT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LAYFLT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LAYFLT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LAYOFF_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LAYOFF_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LAYOFF_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LAYOFF_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LAYSTA_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LAYSTA_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LAYSTA_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LAYSTA_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LIMITS_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LIMITS_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LIMITS_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LIMITS_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LOKFAL_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LOKFAL_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LOKFAL_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LOKFAL_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LOKTRU_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LOKTRU_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LOKTRU_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LOKTRU_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property MINUS_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MINUS_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property MINUS_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MINUS_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property MOUSE_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MOUSE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property MOUSE_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MOUSE_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NEW_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NEW_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NEW_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NEW_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NEXT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NEXT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NEXT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NEXT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NUMBER_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NUMBER_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NUMBER_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NUMBER_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NVFFAL_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NVFFAL_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NVFFAL_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NVFFAL_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NVFTRU_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NVFTRU_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property NVFTRU_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NVFTRU_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property OFFFAL_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OFFFAL_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property OFFFAL_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OFFFAL_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property OFFTRU_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OFFTRU_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property OFFTRU_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OFFTRU_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property OPEN_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OPEN_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property OPEN_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OPEN_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property OUTDENT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OUTDENT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property OUTDENT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OUTDENT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PAINT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PAINT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PAINT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PAINT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PASTE_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PASTE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PASTE_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PASTE_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PdfNetSer() As String
            Get
                Return ResourceManager.GetString("PdfNetSer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PdfVueSer() As String
            Get
                Return ResourceManager.GetString("PdfVueSer", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PICK_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PICK_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PICK_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PICK_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PLTFAL_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PLTFAL_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PLTFAL_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PLTFAL_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PLTTRU_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PLTTRU_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PLTTRU_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PLTTRU_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PLUS_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PLUS_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PLUS_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PLUS_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property POLYLOOP_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("POLYLOOP_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property POLYLOOP_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("POLYLOOP_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property POWER_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("POWER_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property POWER_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("POWER_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PREV_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PREV_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PREV_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PREV_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PRINT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PRINT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PRINT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PRINT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RECTANG_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RECTANG_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RECTANG_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RECTANG_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RECTDASH_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RECTDASH_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RECTDASH_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RECTDASH_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property REDO_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("REDO_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property REDO_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("REDO_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property REFRESH_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("REFRESH_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property REFRESH_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("REFRESH_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RENAME_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RENAME_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RENAME_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RENAME_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property REPLACE_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("REPLACE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property REPLACE_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("REPLACE_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property REVERSE_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("REVERSE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property REVERSE_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("REVERSE_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWADD_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWADD_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWADD_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWADD_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWBOT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWBOT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWBOT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWBOT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWDEL_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWDEL_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWDEL_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWDEL_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWDNN_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWDNN_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWDNN_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWDNN_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWINS_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWINS_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWINS_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWINS_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWTOP_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWTOP_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWTOP_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWTOP_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWUPP_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWUPP_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWUPP_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWUPP_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SAVE_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SAVE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SAVE_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SAVE_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SCALE_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SCALE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SCALE_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SCALE_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SELECT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SELECT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SELECT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SELECT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SORTASC_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SORTASC_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SORTASC_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SORTASC_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SORTDES_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SORTDES_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property SORTDES_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SORTDES_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property STAFAL_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("STAFAL_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property STAFAL_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("STAFAL_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property STAOPT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("STAOPT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property STAOPT_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("STAOPT_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property STATRU_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("STATRU_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property STATRU_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("STATRU_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property UNDO_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UNDO_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property UNDO_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("UNDO_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property WORD_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WORD_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property WORD_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WORD_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ZOOMOBJ_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZOOMOBJ_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ZOOMOBJ_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZOOMOBJ_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ZOOMRES_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZOOMRES_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ZOOMRES_LT() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZOOMRES_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
