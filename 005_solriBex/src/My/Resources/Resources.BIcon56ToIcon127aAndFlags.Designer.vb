Option Strict On
Option Explicit On

Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_56() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_56", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_57() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_57", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_58() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_58", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_59() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_59", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_6() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_6", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_61() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_61", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_62() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_62", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_63() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_63", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_64() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_64", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_65() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_65", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_66() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_66", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_66a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_66a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_67() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_67", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_68() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_68", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_7() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_7", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_71() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_71", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_72() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_72", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_73() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_73", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_74() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_74", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_75() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_75", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_76() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_76", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_77() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_77", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_78() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_78", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_79() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_79", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_8() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_8", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_80() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_80", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_81() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_81", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_81a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_81a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_82() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_82", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_82a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_82a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_83() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_83", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_83a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_83a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_84() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_84", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_84a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_84a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_85() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_85", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_85a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_85a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_86() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_86", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_86a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_86a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_87() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_87", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_87a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_87a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_88() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_88", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_88a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_88a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_89() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_89", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_89a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_89a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_8a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_8a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_9() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_9", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_90() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_90", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_91() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_91", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_91a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_91a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_92() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_92", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_92a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_92a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_93() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_93", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_94() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_94", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_95() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_95", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_96() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_96", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_97() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_97", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_98() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_98", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_99() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_99", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property B_Icon_9a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("B_Icon_9a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_belgium() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_belgium", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_bulgaria() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_bulgaria", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_czech_republic() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_czech_republic", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_finland() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_finland", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_france() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_france", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_germany() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_germany", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_great_britain() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_great_britain", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_hungary() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_hungary", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_italy() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_italy", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_latvia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_latvia", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_netherlands() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_netherlands", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_poland() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_poland", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_portugal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_portugal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_serbia_montenegro() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_serbia_montenegro", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_slovenia() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_slovenia", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_spain() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_spain", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_switzerland() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_switzerland", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_turkey() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_turkey", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property flag_ukraine() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("flag_ukraine", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_100() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_100", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_101() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_101", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_101a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_101a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_102() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_102", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_102a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_102a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_103() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_103", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_103a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_103a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_104() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_104", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_104a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_104a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_107() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_107", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_108() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_108", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_108a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_108a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_109() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_109", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_11", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_111() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_111", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_112() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_112", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_112a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_112a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_113() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_113", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_114() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_114", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_114a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_114a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_115() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_115", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_116() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_116", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_116a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_116a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_117() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_117", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_117a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_117a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_118() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_118", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_119() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_119", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_11a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_11a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_12() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_12", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_120() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_120", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_121() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_121", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_122() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_122", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_122a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_122a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_123() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_123", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_124() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_124", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_126() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_126", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_126a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_126a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_127() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_127", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property

        '''<summary>
        '''  Searches for a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Icon_127a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Icon_127a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
