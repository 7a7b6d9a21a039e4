Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Partial Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("solriBex.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property B_Icon_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_1", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_10", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_100", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_101() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_101", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_101a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_101a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_102() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_102", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_102a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_102a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_103() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_103", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_103a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_103a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_104() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_104", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_104a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_104a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_105() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_105", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_106() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_106", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_107() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_107", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_108() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_108", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_108a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_108a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_109() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_109", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_11", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_110", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_111() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_111", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_112() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_112", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_112a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_112a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_113() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_113", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_114() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_114", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_114a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_114a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_115() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_115", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_116() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_116", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_116a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_116a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_117() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_117", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_117a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_117a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_118() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_118", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_119() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_119", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_11a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_11a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_12() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_12", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_120() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_120", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_121() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_121", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_122() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_122", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_122a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_122a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_123() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_123", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_124() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_124", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_125() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_125", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_126() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_126", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_126a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_126a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_127() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_127", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_127a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_127a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_128() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_128", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_128a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_128a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_129() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_129", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_12a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_12a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_13() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_13", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_130() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_130", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_131() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_131", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_132() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_132", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_133() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_133", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_133a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_133a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_134() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_134", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_134a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_134a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_135() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_135", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_135a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_135a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_136() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_136", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_136a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_136a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_137() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_137", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_137a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_137a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_138() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_138", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_139() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_139", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_139a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_139a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_13a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_13a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_14() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_14", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_140() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_140", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_141() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_141", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_142() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_142", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_142a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_142a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_143() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_143", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_143a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_143a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_144() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_144", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_144a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_144a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_145() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_145", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_145a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_145a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_146() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_146", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_147() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_147", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_148() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_148", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_149() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_149", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_15", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_150() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_150", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_152() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_152", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_153() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_153", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_154() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_154", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_155() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_155", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_156() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_156", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_157() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_157", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_158() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_158", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_159() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_159", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_16", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_160() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_160", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_161() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_161", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_162() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_162", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_163() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_163", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_163a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_163a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_164() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_164", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_165() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_165", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_166() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_166", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_167() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_167", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_168() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_168", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_168a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_168a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_169() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_169", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_169a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_169a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_17() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_17", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_170() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_170", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_170a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_170a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_171() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_171", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_172() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_172", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_172a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_172a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property B_Icon_173() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_173", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
