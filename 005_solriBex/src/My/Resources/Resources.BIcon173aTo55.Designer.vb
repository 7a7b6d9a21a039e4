Option Strict On
Option Explicit On


Namespace My.Resources
    
    Partial Friend Module Resources
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_173a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_173a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_174() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_174", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_174a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_174a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_175() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_175", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_175a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_175a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_176() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_176", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_176a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_176a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_177() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_177", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_177a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_177a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_178() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_178", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_178a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_178a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_179() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_179", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_179a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_179a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_18() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_18", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_180() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_180", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_180a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_180a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_181() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_181", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_181a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_181a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_182() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_182", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_182a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_182a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_183() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_183", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_183a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_183a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_184() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_184", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_184a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_184a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_185() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_185", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_185a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_185a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_186() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_186", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_186a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_186a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_187() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_187", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_187a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_187a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_188() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_188", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_188a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_188a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_189() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_189", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_189a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_189a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_19() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_19", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_190() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_190", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_190a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_190a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_191() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_191", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_191a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_191a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_192() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_192", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_192a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_192a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_193() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_193", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_193a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_193a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_194() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_194", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_194a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_194a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_195() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_195", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_195a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_195a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_196() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_196", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_197() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_197", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_198() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_198", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_199() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_199", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_200() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_200", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_201() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_201", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_2012() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_2012", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_202() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_202", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_203() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_203", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_204() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_204", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_205() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_205", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_206() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_206", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_207() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_207", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_207a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_207a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_208() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_208", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_208a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_208a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_209() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_209", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_21() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_21", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_210() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_210", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_210a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_210a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_211() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_211", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_211a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_211a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_213() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_213", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_214() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_214", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_22() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_22", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_23() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_23", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_23a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_23a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_23b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_23b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_24() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_24", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_24a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_24a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_25() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_25", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_25a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_25a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_27() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_27", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_28() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_28", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_29() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_29", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_30() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_30", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_31() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_31", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_31a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_31a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_33() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_33", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_33a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_33a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_34() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_34", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_35() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_35", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_36() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_36", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_37() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_37", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_38() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_38", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_39() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_39", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_41() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_41", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_42() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_42", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_43() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_43", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_44() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_44", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_45() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_45", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_46() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_46", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_47() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_47", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_48() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_48", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_48a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_48a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_4a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_4a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_5() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_5", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_51() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_51", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_52() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_52", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_53() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_53", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_54() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_54", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  מחפש תצורף (Bitmap) מקומי.
        '''</summary>
        Friend ReadOnly Property B_Icon_55() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_55", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
