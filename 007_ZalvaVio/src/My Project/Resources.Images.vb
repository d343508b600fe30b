Namespace My.Resources
    
    'The rest of the strongly-typed resource class of 003's My\Resources\Resources.Designer.vb:
    'the images that the forms use and that file lacks (entries of My Project\Resources.resx).
    Partial Friend Module Resources
        
        ''' <summary>
        ''' Each image property here does a lookup by a literal key and then a cast, and nothing is
        ''' stored in a field, so every read of the property performs a fresh lookup. Adding an
        ''' image means adding a Resources.resx entry and a property of this shape whose key string
        ''' matches the entry name exactly.
        ''' </summary>
        Friend ReadOnly Property ACTUAL_DK() As System.Drawing.Bitmap
            Get
                ' The key is a plain string, so the compiler cannot catch a mismatch with the
                ' resource entry; a wrong or missing key only shows up at run time. When
                ' resourceCulture is Nothing, GetObject searches for the current UI culture, then
                ' falls back through parent cultures to the neutral resources.
                Dim obj As Object = ResourceManager.GetObject("ACTUAL_DK", resourceCulture)
                ' If no entry has this key, GetObject returns Nothing and CType passes Nothing on,
                ' so the caller receives Nothing rather than an exception. If the entry holds an
                ' object that is not a Bitmap, CType throws InvalidCastException here.
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        ''' <summary>
        ''' The property name and the key string are kept identical. Renaming the property changes
        ''' only how code refers to it, while renaming the key changes which resource entry is read.
        ''' </summary>
        Friend ReadOnly Property BIND_DK() As System.Drawing.Bitmap
            Get
                ' The lookup follows the same culture rules as ACTUAL_DK, so a localized resource
                ' set may supply a different image under this same key.
                Dim obj As Object = ResourceManager.GetObject("BIND_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        ''' <summary>
        ''' Because each property is Friend and sits in a module, it is reached as
        ''' My.Resources.BROWSER_DK from code in the same assembly only.
        ''' </summary>
        Friend ReadOnly Property BROWSER_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("BROWSER_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COLADDRGT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COLADDRGT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COLDELMID_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COLDELMID_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COLINSMID_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COLINSMID_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        ''' <summary>
        ''' COLONE_DK and COLTWO_DK read two independent entries, and either can be absent on its
        ''' own without affecting the other.
        ''' </summary>
        Friend ReadOnly Property COLONE_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COLONE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property COLTWO_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("COLTWO_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property CURRENT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("CURRENT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property FOREWARD_DK() As System.Drawing.Bitmap
            Get
                ' The key keeps the exact spelling FOREWARD_DK. Changing the spelling in the key
                ' but not in the resource entry, or the reverse, makes the lookup return Nothing.
                Dim obj As Object = ResourceManager.GetObject("FOREWARD_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property HEIGHT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("HEIGHT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property LOCKED_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LOCKED_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PAGEONE_DK() As System.Drawing.Bitmap
            Get
                ' Forms that read this property repeatedly, for example while refreshing toolbar
                ' state, repeat the resource lookup on each read, because nothing here caches the
                ' result.
                Dim obj As Object = ResourceManager.GetObject("PAGEONE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PAGESEL_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PAGESEL_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PICKALL_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PICKALL_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PICKHOL_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PICKHOL_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        ''' <summary>
        ''' PICKHOL_LT is a separate resource entry from PICKHOL_DK. It is looked up on its own, so
        ''' one can be present while the other is missing.
        ''' </summary>
        Friend ReadOnly Property PICKHOL_LT() As System.Drawing.Bitmap
            Get
                ' As with every entry here, a missing PICKHOL_LT key gives Nothing, and the fault
                ' appears only where the caller uses the image.
                Dim obj As Object = ResourceManager.GetObject("PICKHOL_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property PICKOBJ_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PICKOBJ_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property POINT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("POINT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RESOLVE_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RESOLVE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property RESTORE_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("RESTORE_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWADDBOT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWADDBOT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWDELBOT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWDELBOT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWDELMID_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWDELMID_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        ''' <summary>
        ''' ROWDELMID_LT pairs with ROWDELMID_DK in the same way as the PICKHOL pair, and each has
        ''' its own key and its own property.
        ''' </summary>
        Friend ReadOnly Property ROWDELMID_LT() As System.Drawing.Bitmap
            Get
                ' The cast succeeds only if the resx entry was stored as a bitmap type; an icon or
                ' byte-array entry under this key would throw at the CType below.
                Dim obj As Object = ResourceManager.GetObject("ROWDELMID_LT", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWINSMID_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWINSMID_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWMOVBOT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWMOVBOT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWMOVDNN_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWMOVDNN_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        ''' <summary>
        ''' The ROWMOV group reads four separate keys, ending in BOT, DNN, TOP and UPP. Each must
        ''' exist in the resource file under exactly that name.
        ''' </summary>
        Friend ReadOnly Property ROWMOVTOP_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWMOVTOP_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ROWMOVUPP_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ROWMOVUPP_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        ''' <summary>
        ''' WIDTH_DK and HEIGHT_DK use the same lookup pattern, with keys that differ only in their
        ''' prefix.
        ''' </summary>
        Friend ReadOnly Property WIDTH_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("WIDTH_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ZOOMEXT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZOOMEXT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        ''' <summary>
        ''' The ZOOM group has four entries, suffixed EXT, IN, OUT and WIN, and each needs its own
        ''' entry in Resources.resx.
        ''' </summary>
        Friend ReadOnly Property ZOOMIN_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZOOMIN_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Friend ReadOnly Property ZOOMOUT_DK() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("ZOOMOUT_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        ''' <summary>
        ''' The properties are listed in alphabetical order of their keys. Placing a new one in that
        ''' order keeps it easy to compare with the entries in Resources.resx.
        ''' </summary>
        Friend ReadOnly Property ZOOMWIN_DK() As System.Drawing.Bitmap
            Get
                ' This is the last lookup in the module. It behaves like all the others: a missing
                ' key gives Nothing, and a wrong stored type gives InvalidCastException at the
                ' cast.
                Dim obj As Object = ResourceManager.GetObject("ZOOMWIN_DK", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
    End Module
End Namespace
