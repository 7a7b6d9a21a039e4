' The TelteDex_Icons_* images the forms use that the other parts of this module lack (blank placeholders in Resources.resx).
Namespace My.Resources
    Partial Friend Module Resources
        Friend ReadOnly Property TelteDex_Icons_134() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_134", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_135() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_135", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_136() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_136", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_137() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_137", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_138() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_138", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_143() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_143", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_144() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_144", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_145() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_145", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_146() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_146", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_80() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_80", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_80or() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_80or", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_80ul() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_80ul", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_80ur() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_80ur", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_95() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_95", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_95a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_95a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_96a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_96a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_97a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_97a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_98() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_98", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
        Friend ReadOnly Property TelteDex_Icons_98a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_98a", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
