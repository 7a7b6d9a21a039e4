Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  Eine stark typisierte Ressourcenklasse zum Suchen von lokalisierten Zeichenfolgen usw.
    '''</summary>
    Partial Friend Module Resources
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_14n08() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_14n08", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_14n09() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_14n09", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_14n10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_14n10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_14n11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_14n11", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_14n12() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_14n12", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_14n13() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_14n13", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_14n14() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_14n14", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_14n15() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_14n15", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_16n01() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_16n01", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_16n02() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_16n02", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_16n03() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_16n03", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_16n04() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_16n04", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_214() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_214", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_215() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_215", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_21n01() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_21n01", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_21n02() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_21n02", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_21n03() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_21n03", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_21n04() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_21n04", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_21n05() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_21n05", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_2601() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_2601", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_2602() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_2602", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_2603() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_2603", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_2604() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_2604", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC48_36n02() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC48_36n02", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property nTC82_n01() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("nTC82_n01", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SmartklicksOnOff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SmartklicksOnOff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SmartklicksOnOff2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SmartklicksOnOff2", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC24_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC24_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_03() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_03", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_07() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_07", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_07a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_07a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_07b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_07b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_07c() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_07c", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_07d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_07d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_07e() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_07e", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_07or() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_07or", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_07ul() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_07ul", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_07ur() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_07ur", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_08() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_08", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_081() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_081", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_08or() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_08or", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_08ul() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_08ul", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_08ur() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_08ur", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_09() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_09", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_09or() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_09or", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_09ul() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_09ul", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_09ur() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_09ur", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_12a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_12a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_12b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_12b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_12c() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_12c", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_12d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_12d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_12e() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_12e", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_12f() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_12f", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_12g() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_12g", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_12h() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_12h", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_12i() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_12i", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_12j() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_12j", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_12k() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_12k", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_12l() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_12l", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_12m() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_12m", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_16() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_16", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_17() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_17", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_18() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_18", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_18a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_18a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_18b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_18b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_19() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_19", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_19a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_19a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_19b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_19b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_19b1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_19b1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_20() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_20", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_21() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_21", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_21a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_21a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_21b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_21b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_22() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_22", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_23() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_23", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_26() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_26", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_28() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_28", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_32a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_32a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_32b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_32b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_32c() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_32c", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_36b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_36b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_36c() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_36c", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_36d() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_36d", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_39() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_39", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_42a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_42a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_44() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_44", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_49a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_49a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_51() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_51", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_54() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_54", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_60() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_60", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_61() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_61", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TC48_62() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TC48_62", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Icon ähnlich.
        '''</summary>
        Friend ReadOnly Property tru_logo_2023_symbol_hell_rgb() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("tru_logo_2023_symbol_hell_rgb", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Icon ähnlich.
        '''</summary>
        Friend ReadOnly Property TelteDex() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_101() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_101", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_102() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_102", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_103() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_103", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_103a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_103a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_103b() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_103b", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_103c() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_103c", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_104() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_104", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_105() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_105", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_106() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_106", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_107() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_107", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_108() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_108", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_109() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_109", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_110() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_110", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_111() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_111", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_112() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_112", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_113() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_113", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_114() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_114", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_115() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_115", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Sucht eine lokalisierte Ressource vom Typ System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TelteDex_Icons_116() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TelteDex_Icons_116", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
    End Module
End Namespace
