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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(ProtectedStrings.StringTable.GetString(0), GetType(Resources).Assembly)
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
        Friend ReadOnly Property _42() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(34), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property _c_eGz3OyvRIxmR33na9_2khSc4UgiMCYgwvI8QnB8EKQhaZlPN2_8lk1DV6n2qtn2rxlu3B0nr7Eyd07GusG0EZTsJ0LKlhS4j() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(44), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property _c_SBwsGO_cw8QioYgp1npqTmSVcXlrkIaJLHtwiRzYS8kTn5YXOUf4gMVg_mz97EjtnHvk5GrtpAcTFDC4Yo8VcnO2Rp6IWHFx() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(246), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property _Stop() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(448), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property a002F000C0002() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(460), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property a002F000C0003() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(490), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property A1928D8C3DC82A9FFFA07CBCF7CDE4F0649EFB30() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(520), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property a5000hmi() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(604), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property Actuator() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(624), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AddTableHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(644), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property AddToFavoritesHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(668), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property aero_arrow_l() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(704), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property alarm_disp() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(732), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property AT_V500() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(756), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property B719F0381467EF01A4D16514FCA4B929791560FC() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(774), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property bar() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(858), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property Barcode() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(868), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property BL_210() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(886), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property BL_600() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(902), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property BL_700() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(918), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property BL_V35() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(934), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BreakpointHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(950), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property BrightnessDownA_32x32() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(978), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property BrightnessDownB_32x32() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1024), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property BrightnessUp_32x32() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1070), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BuilderDialog_add() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1110), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BuilderDialog_AddAll() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1148), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BuilderDialog_movedown() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1192), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BuilderDialog_movedown1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1240), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BuilderDialog_moveup() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1290), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BuilderDialog_moveup1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1334), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BuilderDialog_remove() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1380), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BuilderDialog_remove1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1424), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property BuilderDialog_RemoveAll() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1470), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property cad() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1520), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon CAD1_16x16).
        '''</summary>
        Friend ReadOnly Property cad1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1530), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Camera() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1542), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CascadeWindows() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1558), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property CECamera() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1590), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CenterAcross() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1610), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Collapse_large() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1638), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property Converter() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1670), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CopyHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1692), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_CJ1G_CPU45H_Ver4_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1708), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_CS1H_CPU67H_Ver4_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1756), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_E5AN_Ver0_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1804), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_E5AR_Ver0_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1838), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_E5CN_Ver0_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1872), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_E5EN_Ver0_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1906), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_E5ER_Ver0_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1940), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_E5ZN_Ver0_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(1974), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_EJ1G_HFU_Ver0_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2008), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_EJ1G_TC2_Ver0_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2050), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_EJ1G_TC4_Ver0_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2092), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_EJ1N_HFU_Ver0_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2134), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_EJ1N_TC2_Ver0_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2176), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_EJ1N_TC4_Ver0_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2218), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property CPS_NSH5_SQ00_V2() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2260), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_TJ1_MC04_Ver0_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2296), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_TJ1_MC16_Ver0_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2338), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CPS_ZX_SENSOR_Ver0_0() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2380), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property CutHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2424), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property CV_2000() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2438), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property CV_500() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2456), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property CV_5000_3000() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2472), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property CV_700() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2500), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DataContainer_MoveLastHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2516), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property DeleteHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2568), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property Dexplore() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2588), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property DL_RS1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2608), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property DV_90() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2624), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property DVPEN01_SL() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2638), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Edit_RedoHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2662), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Edit_UndoHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2688), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EditTableHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2714), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property EFD() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2740), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property EFD1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2750), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property EN() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2762), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ethernet() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2770), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Expand_large() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2790), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property favicon() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2818), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FillDownHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2836), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FillUpHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2860), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FindHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2880), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property FindNextHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2896), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property genericdevice_n() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2920), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GoToNextHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2954), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property GoToPrevious() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(2978), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property graphhs() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3006), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property graphhs1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3024), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property hakomonoa1_n() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3044), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property hakomonoa2_n() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3072), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property hakomonoa3_n() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3100), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property hakomonob1_n() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3128), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property hakomonob2_n() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3156), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property hakomonoc_n() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3184), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property ichiseigyosouchi_n() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3210), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property IconJT() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3250), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property IFD9506() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3266), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ImageProc() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3284), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property IntDev() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3306), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property Inverter() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3322), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property JTlogo() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3342), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property JTlogo1() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3358), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property keybdsip() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3376), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property keybdsp2() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3396), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property KGhmi() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3416), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property kontakuta_n() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3430), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property kontorohrusutehsyon_n() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3456), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property kontorohrusutehsyon2_n() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3502), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property koudensensa_n() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3550), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property KV() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3580), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property LJ_G5000() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3588), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property LK_G3000() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3608), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property LK_G5000() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3628), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property LS_7500() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3648), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property LT_9500() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3666), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MainLayoutPanel_BackgroundImage() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3684), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property Manual() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3750), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property MarkingDev() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3766), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property MD_H9800() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3790), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property MD_S9900() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3810), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property MD_V9600() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3830), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property MD_V9900() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3850), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property MD_Y9700() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3870), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property Measurer() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3890), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property MemoryCardInserted() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3910), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property MemoryCardNotInserted() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3950), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property messehjidisupurei_n() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(3996), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property MK_7500() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4038), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property MK_9000() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4056), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property ML_G9300() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4074), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property ML_Z9500() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4094), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property Modbus() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4114), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property Motion() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4130), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property Mute() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4146), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property N_400() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4158), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property N_410() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4172), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property NSJW_PRM21_V1_DTM() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4186), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Office3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4224), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ooopic_1519974322() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4242), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ooopic_1519974356() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4280), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ooopic_1519974387() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4318), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ooopic_1519974392() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4356), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ooopic_1519974396() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4394), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ooopic_15199743961() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4432), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ooopic_151997439611() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4472), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ooopic_1519975694() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4514), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ooopic_1519980228() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4552), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PasteHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4590), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property plcctrl() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4608), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Pointer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4626), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PrimaryKeyHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4644), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property ProgSwitchState() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4672), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property RadialChart() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4706), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property RemoteDev() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4732), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property RemoteIO() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4754), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Byte[].
        '''</summary>
        Friend ReadOnly Property ResourceService() As Byte()
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4774), resourceCulture)
                Return CType(obj,Byte())
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property rezorubaenkohda_n() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4808), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property RF_500() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4846), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property RTU_EN01() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4862), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Run() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4882), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property RunSwitchState() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4892), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property saveHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4924), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property SC_Reader() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4940), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property scale() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4962), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property search() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4976), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property Sensor() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(4992), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property serial() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5008), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property SI_F1000() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5024), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property SJ_G() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5044), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property SJ_W100() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5056), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property sonota_n() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5074), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (图标)
        '''</summary>
        Friend ReadOnly Property sound() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5094), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property StaticElim() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5108), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property switch() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5132), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TempCtrl() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5148), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property text() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5168), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property this_Icon() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5180), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TIM图片20180209154756() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5202), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TL_800() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5244), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property TR_V() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5260), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property trend() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5272), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property UV_400() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5286), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property video() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5302), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property VolumeHigh() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5316), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property VolumeLow() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5340), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property warning() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5362), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property Weighing() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5380), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property wmp() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5400), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property XV_1000() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5410), resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ZoomHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5428), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ZoomHS1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5444), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ZoomInHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5462), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property ZoomOutHS() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5482), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 原图() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5504), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property calritix() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5512), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 景泰1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5520), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property 自适应() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject(ProtectedStrings.StringTable.GetString(5530), resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
